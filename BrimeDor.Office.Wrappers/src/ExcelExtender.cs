/*
 * Turns a one-row, two-dimensional array into a string array, with null cells becoming empty
 * strings.
 */
using System;

namespace BrimeDor.Office
{
    public class ExcelExtender
    {
        private string[] ConvertToStringArray(Array values)
        {
            string[] covertedArray = new string[values.Length];
            // Reads row 1, columns 1 to Length, and shifts each result index down by one.
            for (int i = 1; i <= values.Length; i++)
            {
                if (values.GetValue(1, i) == null) 
                    covertedArray[i - 1] = "";
                else
                    covertedArray[i - 1] = values.GetValue(1, i).ToString();
            }

            return covertedArray;
        }
    }
}
