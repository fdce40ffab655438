/*
 * Defines a contract for a runnable, cancellable job that reports progress through its Status
 * event.
 */
namespace Package.SimpleDBInstDemo
{
    interface IProgressExecutor
    {
        event ProgressStatusEventHandler Status;

        void CancelExecution();
        void Execute();
    }

    delegate void ProgressStatusEventHandler(object sender,
        ProgressStatusEventArgs e);
}
