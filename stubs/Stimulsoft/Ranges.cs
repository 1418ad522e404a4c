// Stand-in for Stimulsoft's range value types (Stimulsoft Reports.Net is not served); 021's FilterWindow finds "<Type>Range" by name beside Range.
using System;
using System.Globalization;

namespace Stimulsoft.Report
{
    public abstract class Range
    {
        public abstract object FromObject { get; set; }
        public abstract object ToObject { get; set; }
    }

    public abstract class Range<T> : Range
    {
        protected Range(object from, object to)
        {
            FromObject = from;
            ToObject = to;
        }

        public T From { get; set; }
        public T To { get; set; }

        public override object FromObject { get { return From; } set { From = Convert(value); } }
        public override object ToObject { get { return To; } set { To = Convert(value); } }

        private static T Convert(object value)
        {
            if (value == null || value is string && ((string)value).Length == 0) return default(T);
            if (value is T) return (T)value;
            if (typeof(T) == typeof(TimeSpan)) return (T)(object)TimeSpan.Parse(value.ToString(), CultureInfo.CurrentCulture);
            return (T)System.Convert.ChangeType(value, typeof(T), CultureInfo.CurrentCulture);
        }
    }

    public class DateTimeRange : Range<DateTime>
    {
        public DateTimeRange(object from, object to) : base(from, to) { }
        public DateTime FromDate { get { return From; } set { From = value; } }
        public DateTime ToDate { get { return To; } set { To = value; } }
    }

    public class TimeSpanRange : Range<TimeSpan>
    {
        public TimeSpanRange(object from, object to) : base(from, to) { }
        public TimeSpan FromTime { get { return From; } set { From = value; } }
        public TimeSpan ToTime { get { return To; } set { To = value; } }
    }

    public class StringRange : Range<string> { public StringRange(object from, object to) : base(from, to) { } }
    public class Int32Range : Range<int> { public Int32Range(object from, object to) : base(from, to) { } }
    public class Int64Range : Range<long> { public Int64Range(object from, object to) : base(from, to) { } }
    public class DecimalRange : Range<decimal> { public DecimalRange(object from, object to) : base(from, to) { } }
    public class DoubleRange : Range<double> { public DoubleRange(object from, object to) : base(from, to) { } }
}
