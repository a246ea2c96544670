/*
 * Parses colon-separated sensor lines into accelerometer, gyroscope and magnetometer samples and
 * passes them, as nine parallel arrays, to the native MagCalibration routine in
 * MagCalibration.dll. Results come back through the six output arrays allocated in the constructor
 * and exposed as properties. Calibration is refused when fewer than 2000 lines parse.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace PrilaTro.TreeDesigner
{
    public class NavCalibration
    {

        /// <summary>
        /// The calling convention must match the native export. The last six arrays are the
        /// outputs, and their lengths are fixed by the constructor.
        /// </summary>
        [DllImport("MagCalibration.dll", EntryPoint = "MagCalibration", CallingConvention = CallingConvention.Cdecl)]
        static extern void MagCalibration(int count, double[] accelX, double[] accelY, double[] accelZ, double[] gyroX, double[] gyroY, double[] gryoZ, double[] magX, double[] magY, double[] magZ, double dt, double[] Da, double[] Oa, double[] Dm, double[] Om, double[] m0_data, int[] m0_size);
        
        public double[] Da { get; private set; }
        public double[] Oa { get; private set; }
        public double[] Dm { get; private set; }
        public double[] Om { get; private set; }
        public double[] M0Data { get; private set; }
        public int[] M0Size { get; private set; }
        public bool InsuficientCapture { get; set; }


        /// <summary>
        /// Allocates the output buffers once, with lengths 9, 3, 9, 3, 3 and 1. The same arrays are
        /// passed to every native call.
        /// </summary>
        public NavCalibration()
        {
            Da = new double[9];
            Oa = new double[3];
            Dm = new double[9];
            Om = new double[3];
            M0Data = new double[3];
            M0Size = new int[1];
        }

 
       
        /// <summary>
        /// Lines that fail to parse are dropped without notice. For example, 2500 responses with
        /// 600 malformed leave 1900 records: InsuficientCapture becomes true and the method returns
        /// false without calling native code. The flag is reset first so it reflects only this
        /// call.
        /// </summary>
        public bool Calibrate(List<string> responses, double dt)
        {
            InsuficientCapture = false;
            List<CalibRecord> records = new List<CalibRecord>();

            foreach (string response in responses)
            {
                CalibRecord record = new CalibRecord();
                if (record.Set(response))
                    records.Add(record);
            }

            if (records.Count < 2000)
            {
                InsuficientCapture = true;
                return false;
            }

            CalcCalibration(records, dt);
            return true;
        }

        private void CalcCalibration(List<CalibRecord> records, double dt)
        {
            double[] accelX = new double[records.Count];
            double[] accelY = new double[records.Count];
            double[] accelZ = new double[records.Count];
            double[] gyroX = new double[records.Count];
            double[] gyroY = new double[records.Count];
            double[] gyroZ = new double[records.Count];
            double[] magX = new double[records.Count];
            double[] magY = new double[records.Count];
            double[] magZ = new double[records.Count];

            for (int i = 0; i < records.Count; i++)
            {
                accelX[i] = records[i].AccelX;
                accelY[i] = records[i].AccelY;
                accelZ[i] = records[i].AccelZ;
                gyroX[i] = records[i].GyroX;
                gyroY[i] = records[i].GyroY;
                gyroZ[i] = records[i].GyroZ;
                magX[i] = records[i].MagX;
                magY[i] = records[i].MagY;
                magZ[i] = records[i].MagZ;
            }

            // records.Count gives the native routine the length of every input array, and dt is
            // passed through unchanged.
            MagCalibration(records.Count, accelX, accelY, accelZ, gyroX, gyroY, gyroZ, magX, magY, magZ, dt, Da, Oa, Dm, Om, M0Data, M0Size);
         }

        private class CalibRecord
        {
            public int AccelX { get; set; }
            public int AccelY { get; set; }
            public int AccelZ { get; set; }
            public int Ignore { get; set; }
            public int GyroX { get; set; }
            public int GyroY { get; set; }
            public int GyroZ { get; set; }
            public int MagX { get; set; }
            public int MagY { get; set; }
            public int MagZ { get; set; }

            /// <summary>
            /// Accepts exactly ten integer fields: "1:2:3:4:5:6:7:8:9:10" gives AccelX=1, Ignore=4,
            /// GyroX=5 and MagZ=10. A wrong field count or any non-integer field returns false
            /// before any property changes.
            /// </summary>
            public bool Set(string response)
            {
                string[] items = response.Split(new char[] { ':'});
                if (items.Length  != 10)
                    return false;

                List<int> data = new List<int>();
                foreach (string item in items)
                {
                    int value = 0;
                    if (!int.TryParse(item, out value))
                        return false;
                    data.Add(value);
                }

                this.AccelX = data[0];
                this.AccelY = data[1];
                this.AccelZ = data[2];
                this.Ignore = data[3];
                this.GyroX = data[4];
                this.GyroY = data[5];
                this.GyroZ = data[6];
                this.MagX = data[7];
                this.MagY = data[8];
                this.MagZ = data[9];

                return true;

            }
        }
    }
}
