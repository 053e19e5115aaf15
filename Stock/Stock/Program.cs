/*
 * Ensures a month folder and an empty day file exist under the working directory, leaving any
 * existing ones untouched.
 */
using System;
using System.IO;

namespace Stock
{
    class Program
    {
        static void Main(string[] args)
        {
            // Reading the clock once keeps the folder and file names on the same date even across
            // midnight.
            var now = DateTime.Now;
            // initialize directory and txt file for today if not exists
            var dir_today = now.ToString("yyyy-MM");
            var file_today = now.ToString("yyyy-MM-dd") + ".txt";
            file_today = Path.Combine(dir_today, file_today); // 2018-12/2018-12-11.txt
            bool is_initializedDayFile =
                Directory.Exists(dir_today)
                && File.Exists(file_today);
            if (!is_initializedDayFile)
            {
                if (!Directory.Exists(dir_today))
                {
                    Directory.CreateDirectory(dir_today);
                }
                if (!File.Exists(file_today))
                {
                    // CreateText opens a writer; closing it at once leaves an empty file and frees
                    // the handle.
                    File.CreateText(file_today).Close();
                }
            }
        }
    }
}
