/*
 * Exposes one static string-to-integer map, null until some code assigns it.
 */
using System.Collections.Generic;

internal sealed class DialCodeTable
{
   internal static Dictionary<string, int> Entries;
}
