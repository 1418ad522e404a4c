/*
 * Abstraction over DateTime creation, current-time queries and calendar and conversion helpers, so
 * callers can get dates through an injected service instead of the static DateTime API.
 */
using System;
using System.Globalization;

namespace Foundation.Services
{
  public interface IDateTimeService
  {
    #region Propriedades

    DateTime MaxValue { get; }

    DateTime MinValue { get; }

    /// <summary>
    /// The Create overloads follow the DateTime constructor parameter lists, plus optional Calendar
    /// and DateTimeKind arguments.
    /// </summary>
    DateTime Create();

    DateTime Create(long ticks);

    DateTime Create(long ticks, DateTimeKind kind);

    DateTime Create(int year, int month, int day);

    DateTime Create(int year, int month, int day, Calendar calendar);

    DateTime Create(int year, int month, int day, int hour, int minute, int second);

    DateTime Create(int year, int month, int day, int hour, int minute, int second, Calendar calendar);

    DateTime Create(int year, int month, int day, int hour, int minute, int second, DateTimeKind kind);

    DateTime Create(int year, int month, int day, int hour, int minute, int second, int millisecond);

    DateTime Create(int year, int month, int day, int hour, int minute, int second, int millisecond, Calendar calendar);

    DateTime Create(int year, int month, int day, int hour, int minute, int second, int millisecond, DateTimeKind kind);

    /// <summary>
    /// This is the only overload that takes both a Calendar and a DateTimeKind.
    /// </summary>
    DateTime Create(int year, int month, int day, int hour, int minute, int second, int millisecond,
                             Calendar calendar, DateTimeKind kind);

    /// <summary>
    /// Now, Today and UtcNow put the current time behind the interface, so a different
    /// implementation can supply the clock.
    /// </summary>
    DateTime Now { get; }

    DateTime Today { get; }

    DateTime UtcNow { get; }

    #endregion

    #region Metodos

    int DaysInMonth(int year, int month);

    bool IsLeapYear(int year);

    /// <summary>
    /// These parameter lists follow DateTime.Compare and DateTime.Equals.
    /// </summary>
    int Compare(DateTime compared, DateTime comparer);

    bool Equals(DateTime compared, DateTime comparer);

    DateTime FromBinary(long dateData);

    DateTime FromFileTime(long fileTime);

    DateTime FromFileTimeUtc(long fileTime);

    DateTime FromOADate(double automationFormatDate);

    #endregion
  }
}
