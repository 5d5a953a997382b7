// Stand-in for the maker's web library (Calrevel.Web.Utilities), which is not in this repository.
using System;
using System.Linq;

namespace Calrevel.Web.Utilities
{
    public static class UriExtensions
    {
        /// <summary>Returns the URI with the query parameter set to the escaped value, replacing
        /// any earlier value; a null value removes the parameter.</summary>
        public static Uri SetQueryStringParameter(this Uri uri, string name, string value)
        {
            var pairs = uri.Query.TrimStart('?').Split(new[] { '&' }, StringSplitOptions.RemoveEmptyEntries)
                .Where(p => Uri.UnescapeDataString(p.Split('=')[0]) != name).ToList();
            if (value != null)
                pairs.Add(Uri.EscapeDataString(name) + "=" + Uri.EscapeDataString(value));
            return new UriBuilder(uri) { Query = string.Join("&", pairs) }.Uri;
        }
    }

    public static class Assert
    {
        public static void Condition(bool condition, string message)
        {
            if (!condition)
                throw new InvalidOperationException(message);
        }

        public static void NotNull(object value, string message) => Condition(value != null, message);
    }
}
