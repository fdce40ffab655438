namespace Janus.Windows.ExplorerBar
{
}
