/*
 * Represents one piece of a date/time pattern, either literal text or a field such as day, month,
 * year, hour or AM/PM, for an editing control. The constructor classifies the piece and sets its
 * draw alignment. SetDate loads the field's value from a date. ProcessKey sends each key to the
 * digit, month-name or designator handler, which updates m_input, m_text and m_value. ApplyInput
 * writes m_value back into a DateTime, but only when an accepted key has set m_edited; a change of
 * selection clears that flag. Increment and Decrement step a single field with wraparound.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Globalization;

namespace Janus.Windows.CalendarCombo
{
	internal partial class DateElement
	{
		public StringFormat DrawFormat;
		public Rectangle Bounds;
		PortionType m_type;
		string m_text = "";
		System.DateTime m_date;
		bool m_selected = false;
		string m_input = "";
		string m_format = "";
		int m_value = 0;
		bool m_edited = false;

		internal DateElement(bool literal,string text)
		{
			// StringFormat.GenericTypographic is a shared instance, so it is cloned before its
			// alignment and flags are changed.
			DrawFormat = (StringFormat)StringFormat.GenericTypographic.Clone();
			DrawFormat.LineAlignment = StringAlignment.Center;
			DrawFormat.FormatFlags = StringFormatFlags.NoWrap;
			DrawFormat.Trimming = StringTrimming.None;
			DrawFormat.FormatFlags = DrawFormat.FormatFlags | StringFormatFlags.MeasureTrailingSpaces;
			DrawFormat.FormatFlags = DrawFormat.FormatFlags | StringFormatFlags.NoClip;

			// An empty pattern piece is always a literal. For other pieces the StringStartsWith
			// tests run top to bottom and the first match wins; if none matches, m_type keeps its
			// default PortionType value.
			if(literal || text.Length == 0)
			{
                m_type = PortionType.Literal;
				m_text = text;
			}
			else
			{
				m_format = text;

				if(text.StartsWith(global::b.a(@"ᒶᒶᒶᒶ")))
				{
					m_type = PortionType.MonthName;
				}
				else if(text.StartsWith(global::b.a(@"ᒶᒶᒶ")))
				{
					m_type = PortionType.MonthAbbreviated;
				}
				else if(text.StartsWith(global::b.a(@"ᒶ")))
				{
					m_type = PortionType.Month;
				}
				else if(text.StartsWith(global::b.a(@"ᓍᓍᓍ")))
				{
					m_type = PortionType.DayOfWeek;				
				}
				else if(text.StartsWith(global::b.a(@"ᓍ")))
				{
					m_type = PortionType.Day;
				}
				else if(text.StartsWith(global::b.a(@"ᓢ")))
				{
					m_type = PortionType.Year;
				}
				else if(text.StartsWith(global::b.a(@"ᓑ")))
				{
					m_type = PortionType.Hour12;
				}
				else if(text.StartsWith(global::b.a(@"ᒱ")))
				{
					m_type = PortionType.Hour24;
				}
				else if(text.StartsWith(global::b.a(@"ᓖ")))
				{
					m_type = PortionType.Minute;
				}
				else if(text.StartsWith(global::b.a(@"ᓜ")))
				{
					m_type = PortionType.Second;
				}
				else if(text.StartsWith(global::b.a(@"ᓝ")))
				{
					m_type = PortionType.AMPM;
				}
				else if(text.StartsWith(global::b.a(@"ᒘ")))
				{
	                m_type = PortionType.DateSeparator;
					// Separators display the current culture's separator text, not the character
					// found in the pattern.
					m_text = DateTimeFormatInfo.CurrentInfo.DateSeparator;
				}
				else if(text.StartsWith(global::b.a(@"ᒣ")))
				{
					m_text = DateTimeFormatInfo.CurrentInfo.TimeSeparator;
	                m_type = PortionType.TimeSeparator;
				}
			}
			
			// Text pieces are centred and numeric fields are aligned Far, so digits keep a fixed
			// right edge while they are typed.
			switch(m_type)
			{
                case PortionType.MonthAbbreviated:
				case PortionType.MonthName:
				case PortionType.DayOfWeek:
				case PortionType.DateSeparator:
				case PortionType.TimeSeparator:
				case PortionType.Literal:
					DrawFormat.Alignment = StringAlignment.Center;
					break;
				default:
					DrawFormat.Alignment = StringAlignment.Far;
					break;
			}
		}

		/// <summary>
		/// Decides whether typing has filled the field. A Year needs 4 characters. AM/PM needs a
		/// full designator, compared case-insensitively. A month name needs input as long as the
		/// displayed name, or exactly two characters that are not letters. Every other field needs
		/// 2 characters, so a Day of "7" is not complete but "07" is.
		/// </summary>
		public bool IsComplete()
		{
			{
				switch(m_type)
				{
					case PortionType.Year:
						if(m_input.Length == 4)
						{
							return true;
						}
						return false;

					case PortionType.AMPM:
						if(m_input.ToUpper() == DateTimeFormatInfo.CurrentInfo.AMDesignator.ToUpper())
						{
							return true;
						}
						if(m_input.ToUpper() == DateTimeFormatInfo.CurrentInfo.PMDesignator.ToUpper())
						{
							return true;
						}
						return false;

					case PortionType.MonthName:
					case PortionType.MonthAbbreviated:
						if(m_input.Length == m_text.Length)
						{
							return true;
						}
						else if(m_input.Length == 2)
						{
							if(Char.IsLetter(m_input, 0) ||
								Char.IsLetter(m_input, 1))
							{
								return false;
							}
							return true;
						}
						return false;

					default:
						if(m_input.Length == 2)
						{
							return true;
						}
						return false;
				}
			}
		}

		/// <summary>
		/// After Draw, Bounds.X is moved left by Bounds.Width, so the given left position becomes
		/// the element's right edge.
		/// </summary>
		public void DrawRightAligned(Graphics g,Font font,int left,int top,int width,DateTime date)
		{
			Draw(g, font, left, top, width, date);
			Bounds.X -= Bounds.Width;
		}

		public PortionType Kind
		{
			get {return m_type;}
			set {m_type = value;}
		}

        /// <summary>
        /// Pieces that return false here ignore the Selected setter and so can never be edited.
        /// </summary>
        public bool IsEditable()
        {
            {
                switch (m_type)
                {
                    case PortionType.DayOfWeek:
                    case PortionType.DateSeparator:
                    case PortionType.TimeSeparator:
                    case PortionType.Literal:
                        return false;
                    default:
                        return true;
                }
            }
        }

		/// <summary>
		/// Steps one field forward and wraps it within its range. Example: day 30 plus 3 in a
		/// 31-day month gives 33, which wraps to 2. Month wraps by the current calendar's months in
		/// the year, and Year is clamped to maxDate.Year and stored in m_value. The day clamp after
		/// the switch keeps the date valid: day 31 moved to a 30-day month becomes 30.
		/// </summary>
		public DateTime Increment(DateTime dt,IncrementSettings delta,DateTime maxDate)
		{
			int year = dt.Year;
			int month = dt.Month;
			int day = dt.Day;
			int hour = dt.Hour;
			int minute = dt.Minute;
			int second = dt.Second;

			switch(m_type)
			{
				case  PortionType.AMPM:
					if(hour < 12)
					{
						hour += 12;
					}
					else
					{
						hour -= 12;
					}
					break;
				case  PortionType.Day:					
					day += delta.Days;
					if(day > DateTime.DaysInMonth(year,month) )
					{
						day -= DateTime.DaysInMonth(year,month);
					}
					break;
				case  PortionType.Hour12:
					if(hour < 12)
					{
                        hour += delta.Hours;
					}
					else
					{
						hour += delta.Hours;
						if(hour > 23)
						{
							hour = 0;
						}
					}
					break;
				case  PortionType.Hour24:
					hour += delta.Hours;
					if(hour > 23)
					{
						hour -= 24;
					}
					break;
				case  PortionType.Minute:
					minute += delta.Minutes;
					if(minute > 59)
					{
						minute -= 60;
					}
					break;
				case PortionType.Month:
				case PortionType.MonthAbbreviated:
				case PortionType.MonthName:
					month += delta.Months;
					if(month > DateTimeFormatInfo.CurrentInfo.Calendar.GetMonthsInYear(year) )
					{
						month -= DateTimeFormatInfo.CurrentInfo.Calendar.GetMonthsInYear(year);
					}
					break;
				case  PortionType.Second:
					second += delta.Seconds;
					if(second > 59)
					{
						second -= 60;
					}
					break;
				case  PortionType.Year:
					year += delta.Years;
					if(year > maxDate.Year)
					{
						year = maxDate.Year;
					}
					m_value = year;
					break;
			}

			if(day > DateTime.DaysInMonth(year,month) )
			{
				day = DateTime.DaysInMonth(year,month);
			}
			
			return new DateTime(year,month,day,hour,minute,second);
		}

		/// <summary>
		/// Mirrors Increment. Example: day 2 minus 3 is -1, and adding 31 gives 30. Month wraps by
		/// adding 12, and Year is clamped to minYear.Year and stored in m_value. The day is then
		/// clamped to the month length, as in Increment.
		/// </summary>
		public DateTime Decrement(DateTime dt,IncrementSettings delta,DateTime minYear)
		{
			int year = dt.Year;
			int month = dt.Month;
			int day = dt.Day;
			int hour = dt.Hour;
			int minute = dt.Minute;
			int second = dt.Second;
			switch(m_type)
			{
			case  PortionType.AMPM:
				if(hour < 12)
				{
					hour += 12;
				}
				else
				{
					hour -= 12;
				}
				break;
			case  PortionType.Day:
				day -= delta.Days;
				if(day < 1)
				{
					day += DateTime.DaysInMonth(year,month);
				}
				break;
			case  PortionType.Hour12:
				if(hour < 12)
				{
					hour -= delta.Hours;
					if(hour < 0)
					{
						hour += 24;
					}
				}
				else
				{
					hour -= delta.Hours;
					if(hour < 0)
					{
						hour += 12;
					}
				}
				break;
			case  PortionType.Hour24:
				hour = hour - delta.Hours;
				if(hour < 0)
				{
					hour += 24;
				}
				break;
			case  PortionType.Minute:
				minute -= delta.Minutes;
				if(minute < 0)
				{
					minute += 60;
				}
				break;
			case PortionType.Month:
			case PortionType.MonthAbbreviated:
			case PortionType.MonthName:
				month-=delta.Months;
				if(month < 1)
				{
					month += 12;
				}
				break;
			case  PortionType.Second:
				second -= delta.Seconds;
				if(second < 0)
				{
					second+=60;
				}
				break;
			case  PortionType.Year:
				year-=delta.Years;
				if(year < minYear.Year)
				{
					year = minYear.Year;
				}
				m_value = year;
				break;
			}
			if(day > DateTime.DaysInMonth(year,month) )
			{
				day = DateTime.DaysInMonth(year,month);
			}
			return new DateTime(year,month,day,hour,minute,second);
		}

		public string Text
		{
			get {return m_text;}
			set {m_text = value;}
		}

		public string Format
		{
			get {return m_format;}
			set {m_format = value;}
		}

		/// <summary>
		/// Typed text wins while the field is selected and edited. leftPartial blanks data fields
		/// but keeps literals and separators. A selected Year shows m_value. In all other cases the
		/// date is formatted.
		/// </summary>
		public string GetDisplayText(DateTime date,bool leftPartial)
		{
			if(m_selected && m_edited)
			{
				return m_text;
			}

			if(leftPartial &&
				m_type != PortionType.Literal &&
                m_type != PortionType.DateSeparator &&
                m_type != PortionType.TimeSeparator)
			{
				return "";
			}

			switch(m_type)
			{
				case PortionType.DateSeparator:
				case PortionType.TimeSeparator:
				case PortionType.Literal:
					return m_text;
				case PortionType.Year:
					if(m_selected)
					{
						return m_value.ToString(Application.CurrentCulture);
					}
					break;
			}

			// A lone character would be read as a standard format specifier; the "%" prefix makes
			// it a custom one, so "d" gives the day number instead of a short date.
			if(m_format.Length == 1)
			{
				return date.ToString("%" + m_format,Application.CurrentCulture);
			}
			return date.ToString(m_format,Application.CurrentCulture);
		}

		/// <summary>
		/// Clearing m_input makes the next key start a new entry. Hour12 maps 13 to 23 onto 1 to
		/// 11. Year also fills m_input, so its next digit is appended: "2024" plus "5" becomes
		/// 20245, which is out of range, and TrySetDigits then keeps just "5". m_date is stored for
		/// the Day range check in IsValidValue.
		/// </summary>
		public void SetDate(DateTime date)
		{
			m_input = "";
			switch(m_type)
			{
				case PortionType.AMPM:
					if(date.Hour < 12)
					{
						m_value = 0;
					}
					else
					{
						m_value = 1;
					}
					break; 
				case PortionType.Day:
					m_value = date.Day;
					break; 
				case PortionType.Hour12:
					m_value = date.Hour;
					if(m_value > 12)
					{
						m_value -= 12;
					}
					break; 
				case PortionType.Hour24:
					m_value = date.Hour;
					break; 
				case PortionType.Minute:
					m_value = date.Minute;
					break; 
				case PortionType.Month:
				case PortionType.MonthAbbreviated:
				case PortionType.MonthName:
					m_value = date.Month;
					break; 
				case PortionType.Second:
					m_value = date.Second;
					break; 
				case PortionType.Year:
					m_value = DateTimeFormatInfo.CurrentInfo.Calendar.GetYear(date);
					m_input = m_value.ToString(Application.CurrentCulture);
					m_text = m_input;
					break;
			}
			m_date = date;
		}

		public bool Selected
		{
			get {return m_selected;}
			set
			{
                if (!IsEditable())
				{
					return;
				}
				// Only a real change clears m_edited, so typed input stays pending until the
				// selection changes.
				if(m_selected != value)
				{
					m_selected = value;
					m_edited = false;
				}
			}
		}

		/// <summary>
		/// Does nothing unless the field was edited. Each case checks m_value and leaves dt
		/// unchanged when it is out of range; for AM/PM, m_value 0 means AM and 1 means PM.
		/// </summary>
		public DateTime ApplyInput(DateTime dt)
		{
			if(m_edited)
			{
				DateTime date = dt;
				switch(m_type)
				{
					case PortionType.AMPM: 
						if(m_value == 0)
						{
							if(dt.Hour > 11)
							{
								date = new DateTime(dt.Year,dt.Month,
									dt.Day,dt.Hour-12,dt.Minute,dt.Second);
							}
						}
						else
						{
							if(dt.Hour < 12)
							{
								date = new DateTime(dt.Year,dt.Month,
									dt.Day,dt.Hour+12,dt.Minute,dt.Second);
							}
						}
						break; 
					case PortionType.Day: 
						if(m_value > 0 && m_value <=DateTime.DaysInMonth(dt.Year,dt.Month))
						{
							date = new DateTime(dt.Year,dt.Month,m_value,
								dt.Hour,dt.Minute,dt.Second);
						}
						break; 
					// Hour12 keeps the AM/PM half of dt. With dt at 15:00, a typed 3 gives 15 and
					// 12 gives 12. In the AM half, 12 % 12 gives hour 0.
					case PortionType.Hour12:
						if(m_value > 0 && m_value < 13)
						{
							if(dt.Hour > 11)
							{
								if(m_value == 12)
								{
									date = new DateTime(dt.Year,dt.Month,
										dt.Day,12,dt.Minute,dt.Second);
								}
								else
								{
									date = new DateTime(dt.Year,dt.Month,
										dt.Day,m_value + 12,dt.Minute,dt.Second);
								}
							}
							else
							{
								date = new DateTime(dt.Year,dt.Month,
									dt.Day,m_value % 12,dt.Minute,dt.Second);
							}
						}
						break; 
					case PortionType.Hour24:
						if(m_value >= 0 && m_value < 24)
						{
							date = new DateTime(dt.Year,dt.Month,
								dt.Day,m_value,dt.Minute,dt.Second);
						}
						break; 
					case PortionType.Minute:
						if(m_value >=0 && m_value < 60)
						{
							date = new DateTime(dt.Year,dt.Month,
								dt.Day,dt.Hour,m_value,dt.Second);
						}
						break; 
					case PortionType.Month:
					case PortionType.MonthAbbreviated:
					case PortionType.MonthName:
						if(m_value > 0 && m_value < 13)
						{
							// A day that does not exist in the new month throws, and the catch
							// then uses the last day of that month: day 31 moved to month 2 gives
							// 28 or 29.
							try
							{
								date = new DateTime(dt.Year,m_value,dt.Day,
									dt.Hour,dt.Minute,dt.Second);
							}
							catch
							{
								date = new DateTime(dt.Year,m_value, 
									DateTime.DaysInMonth(dt.Year,m_value), 
									dt.Hour,dt.Minute,dt.Second);
							}
						}
						break; 
					case PortionType.Second:
						if(m_value >= 0 && m_value < 60)
						{
							date = new DateTime(dt.Year,dt.Month,
								dt.Day,dt.Hour,dt.Minute,m_value);
						}
						break; 
					case PortionType.Year: 
						int year = dt.Year;
						if(m_input.Length > 0)
						{
							try
							{
								// ToFourDigitYear widens a two-digit entry using the current
								// calendar, and ToDateTime turns that calendar year into a
								// DateTime year. Any failure leaves dt's year unchanged.
								int testYear = int.Parse(m_input);
								m_value = 
									CultureInfo.
										CurrentCulture.
											Calendar.
												ToFourDigitYear(testYear);
								year = 
									CultureInfo.CurrentCulture.Calendar.ToDateTime(m_value,
										1,1,dt.Hour,dt.Minute,dt.Second, 0).Year;
							}
							catch
							{
							}
						}
						try
						{
							date = new DateTime(year,dt.Month,
								dt.Day,dt.Hour,dt.Minute,dt.Second);
						}
						catch
						{
							date = new DateTime(year,dt.Month,
								DateTime.DaysInMonth(year,
								dt.Month),dt.Hour,dt.Minute,dt.Second);
						}

						break; 
				} 
				return date;
			} 
			return dt;
		}

		public bool ProcessKey(char key,DateTime date)
		{
			bool validDateChar = false;

            switch (m_type)
            {
                case PortionType.MonthAbbreviated:
                case PortionType.MonthName:
                    {
                        // Month-name fields accept digits first and show the matching name for the
                        // month number. Only if the digit path rejects the key are letters matched
                        // against the names.
                        validDateChar = ProcessDigitKey(key, date);

                        if (validDateChar)
                        {
                            try
                            {
                                if (m_type == PortionType.MonthName)
                                {
                                    m_text = DateTimeFormatInfo.CurrentInfo.MonthNames[m_value - 1];
                                }
                                else
                                {
                                    m_text = DateTimeFormatInfo.CurrentInfo.AbbreviatedMonthNames[m_value - 1];
                                }
                            }
                            catch
                            {
                            }
                        }
                        else
                        {
                            validDateChar = ProcessMonthNameKey(key, date);
                        }

                        break;
                    }
                case PortionType.AMPM:
                    {
                        validDateChar = ProcessDesignatorKey(key, date);

                        break;
                    }
                default:
                    {
                        validDateChar = ProcessDigitKey(key, date);
                        break;
                    }
            }

			if(validDateChar)
			{
				m_edited = true;
			}

			return validDateChar;
		}

		/// <summary>
		/// The search starts at index m_value, the month after the current one, and wraps around.
		/// Example: with January set, "J" finds June; pressing J again tries "JJ", finds nothing,
		/// resets the input and then finds July. The recursion ends because the retry runs with
		/// empty input.
		/// </summary>
		private bool ProcessMonthNameKey(char key,DateTime date)
		{
			//look by matching first character
			string monthStr = m_input + key;
			monthStr = monthStr.ToUpper();
			string[] nameList;
			if(m_type == PortionType.MonthAbbreviated)
			{
				nameList = DateTimeFormatInfo.CurrentInfo.AbbreviatedMonthNames;
			}
			else
			{
				nameList = DateTimeFormatInfo.CurrentInfo.MonthNames;
			}

			int i = m_value;
			if(i < 0)
			{
				i = 0;
			}

			for(int x = i; x < nameList.Length; x++)
			{
				if(nameList[x].ToUpper().StartsWith(monthStr))
				{
					m_value = x + 1;
					m_text = nameList[x];
					m_input = monthStr;
					return true;
				}
			}

			//not found yet, loop through again at 
			//the beginning of the list
			for(int x = 0;x < i; x++)
			{
				if(nameList[x].ToUpper().StartsWith(monthStr))
				{
					m_value = x + 1;
					m_text = nameList[x];
					m_input = monthStr;
					return true;
				}
			}

			//we didn't find it!
			//assume we start over
			if(m_input == "")
			{
				return false;
			}
			m_input = "";
			return ProcessMonthNameKey(key,date);
		}

		/// <summary>
		/// Non-digits are rejected. Otherwise the key is appended to the input, and if that value
		/// is out of range the key alone is tried. For a month, "1" then "3" gives 13, which is
		/// invalid, so the result is month 3.
		/// </summary>
		private bool ProcessDigitKey(char key,DateTime date)
		{
			if(!char.IsDigit(key))
			{
				return false;
			}
			string txtDigit = m_input + key;
			if(!TrySetDigits(txtDigit))
			{
				txtDigit = key.ToString();
				return TrySetDigits(txtDigit);
			}
			return true;
		}

		private bool TrySetDigits(string txtDigit)
		{
			// A lone "0" is accepted without changing m_value, so it can start an entry such as
			// "05" even though 0 itself is outside most ranges.
			if(txtDigit == "0")
			{
				m_input = "0";
				m_text = "0";
				return true;
			}
			int testDigit = m_value;
			try
			{
				testDigit = int.Parse(txtDigit);
			}
			catch
			{
			}
			if(IsValidValue(testDigit))
			{
				m_value = testDigit;
				m_input = txtDigit;
				m_text = m_input;
				return true;
			}
			return false;
		}

		private bool IsValidValue(int testDigit)
		{
			switch(m_type)
			{
				case PortionType.Day:
					// Day limits come from m_date, the date last given to SetDate, so for February
					// in a non-leap year the limit is 28.
					if(testDigit > 0 && testDigit <= DateTime.DaysInMonth(m_date.Year,m_date.Month) )
					{
						return true;
					}
					return false;
				case PortionType.Hour12:
					if(testDigit > 0 && testDigit < 13 )
					{
						return true;
					}
					return false;
				case PortionType.Hour24:
					if(testDigit >= 0 && testDigit < 24)
					{
						return true;
					}
					return false;
				case PortionType.Minute:
				case PortionType.Second:
					if(testDigit >= 0 && testDigit <= 59)
					{
						return true;
					}
					return false;
				case PortionType.Month:
				case PortionType.MonthAbbreviated:
				case PortionType.MonthName:
					if(testDigit > 0 && testDigit < 13)
					{
						return true;
					}
					return false;
				case PortionType.Year:
					if(testDigit > 0 && testDigit < 10000)
					{
						return true;
					}
					return false;
				default:
					return false;
			}
		}

		/// <summary>
		/// ToAM and ToPM move a date into the other half of the day by 12 hours, and leave it
		/// unchanged when it is already in that half.
		/// </summary>
		private DateTime ToAM(DateTime date)
		{
			if(date.Hour > 11)
			{
				return date.AddHours(-12);
			}
			return date;
			
		}

		private DateTime ToPM(DateTime date)
		{
			if(date.Hour < 12)
			{
				return date.AddHours(12);
			}
			return date;
		}

		/// <summary>
		/// The uppercased key is appended and tested as a prefix of the AM designator first, so a
		/// prefix shared by both designators picks AM. If nothing matches and there was earlier
		/// input, the key alone is retried: "A" then "P" tests "AP", then "P", which selects PM.
		/// </summary>
		private bool ProcessDesignatorKey(char key,DateTime date)
		{
			string designator = m_input + Char.ToUpper(key);
			if(DateTimeFormatInfo.CurrentInfo.AMDesignator.ToUpper().StartsWith(designator))
			{
				m_value = 0;
				m_input = designator;
				m_text = DateTimeFormatInfo.CurrentInfo.AMDesignator;
				return true;
			}
			if(DateTimeFormatInfo.CurrentInfo.PMDesignator.ToUpper().StartsWith(designator))
			{
				m_value = 1;
				m_input = designator;
				m_text = DateTimeFormatInfo.CurrentInfo.PMDesignator;
				return true;
			}
			if(m_input.Length > 0)
			{
				designator = new String(Char.ToUpper(key),1);
				if(DateTimeFormatInfo.CurrentInfo.AMDesignator.ToUpper().StartsWith(designator))
				{
					m_value = 0;
					m_input = designator;
					m_text = DateTimeFormatInfo.CurrentInfo.AMDesignator;
					return true;
				}
				if(DateTimeFormatInfo.CurrentInfo.PMDesignator.ToUpper().StartsWith(designator))
				{
					m_value = 1;
					m_input = designator;
					m_text = DateTimeFormatInfo.CurrentInfo.PMDesignator;
					return true;
				}
				return false;
			}
			return false;
		}
	}
}
