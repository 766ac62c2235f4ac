/*
 * Builds text for dosages, patients and prescription lines from typed arguments, and runs a native
 * alert analysis. The three ToJson methods follow one path: convert dates to Unix seconds and
 * sequences to arrays, call dorroro.dll, copy the returned ANSI text, then free the native buffer
 * with ProductLine.String_release. GetAlertsWithAlertTypes sends the patient text, the line texts
 * and the alert types, and wraps a nonzero result in PrescriptionAnalysis, or returns null for 0.
 * Every call sends the handle stored by GetInstance.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

using DorroRo.Domain;

namespace DorroRo.Services
{
    public class DrugPrescriptionAnalysisService : AbstractDalverexService<DrugPrescriptionAnalysisService>
    {
        /// <summary>
        /// Set by GetInstance and passed first to every native call.
        /// </summary>
        private int vapi;

        [DllImport("dorroro.dll")]
        private static extern IntPtr DrugPrescriptionAnalysisService_dosageFromObjToJson(int vapi, double quantity, int unitId, double minInterval, double maxInterval, int intervalUnitId);

        [DllImport("dorroro.dll")]
        private static extern int DrugPrescriptionAnalysisService_getAlertsWithAlertTypes(int vapi, [MarshalAs(UnmanagedType.LPStr)] string patient, [MarshalAs(UnmanagedType.LPArray, ArraySubType=UnmanagedType.LPStr)] string[] prescriptionLines, int nprescriptionLines, AlertType[] alertTypes, int nalertTypes);

        [DllImport("dorroro.dll")]
        private static extern IntPtr DrugPrescriptionAnalysisService_patientFromObjToJson2018(int vapi, long dateOfBirth, Gender gender, int weight, int height, int weeksOfAmenorrhoea, long breastfeedingStartDate, int creatinClearance, HepaticInsufficiency hepaticInsufficiency, int[] allergyIds, int nallergyIds, int[] moleculeIds, int nmoleculeIds, int[] cim10Ids, int ncim10Ids);

        [DllImport("dorroro.dll")]
        private static extern IntPtr DrugPrescriptionAnalysisService_prescriptionLineFromObjToJson2018(int vapi, double quantity, int unitId, PosologyFrequencyType frequencyType, int[] frequencyDays, int nfrequencyDays, int[] routeIds, int nrouteIds, [MarshalAs(UnmanagedType.LPStr)] string productId, DrugType drugType, int duration, DurationType durationType, [MarshalAs(UnmanagedType.LPArray, ArraySubType=UnmanagedType.LPStr)] string[] doses, int ndoses, [MarshalAs(UnmanagedType.Bool)] bool asNeeded, [MarshalAs(UnmanagedType.LPStr)] string lineId, long startDate, long endDate, LineStatus status, int groupId, LineGroupType groupType);

        internal override DrugPrescriptionAnalysisService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        /// <summary>
        /// Returns an empty string rather than null when the native call gives a null pointer. A
        /// caller therefore cannot tell a missing result from empty text.
        /// </summary>
        public string DosageFromObjToJson(double quantity, int unitId, double minInterval, double maxInterval, int intervalUnitId)
        {
            IntPtr p = DrugPrescriptionAnalysisService_dosageFromObjToJson(vapi, quantity, unitId, minInterval, maxInterval, intervalUnitId);
            string s = "";
            if (p != IntPtr.Zero)
            {
                s = Marshal.PtrToStringAnsi(p);
                // The release comes after PtrToStringAnsi has copied the text into a managed
                // string. Freeing first would leave the copy reading a released buffer.
                ProductLine.String_release(p);
            }
            return s;
        }

        /// <summary>
        /// Each sequence is copied to an array and its length passed alongside. A null sequence
        /// throws ArgumentNullException before the native call.
        /// </summary>
        public PrescriptionAnalysis GetAlertsWithAlertTypes(string patient, IEnumerable<string> prescriptionLines, IEnumerable<AlertType> alertTypes)
        {
            var __prescriptionLines = new List<string>(prescriptionLines).ToArray();
            var __alertTypes = new List<AlertType>(alertTypes).ToArray();
            var p = DrugPrescriptionAnalysisService_getAlertsWithAlertTypes(vapi, patient, __prescriptionLines, __prescriptionLines.Length, __alertTypes, __alertTypes.Length);
            if (p != 0)
            {
                return new PrescriptionAnalysis(p);
            }
            return null;
        }

        public string PatientFromObjToJson2018(DateTime dateOfBirth, Gender gender, int weight, int height, int weeksOfAmenorrhoea, DateTime breastfeedingStartDate, int creatinClearance, HepaticInsufficiency hepaticInsufficiency, IEnumerable<int> allergyIds, IEnumerable<int> moleculeIds, IEnumerable<int> cim10Ids)
        {
            // Seconds since 1970-01-01 UTC. DateTime subtraction ignores Kind, so a local time is
            // counted as if it were UTC. For example, 2000-01-01 00:00 gives 946684800. The cast
            // truncates fractional seconds, and dates before 1970 give negative values.
            long __dateOfBirth = (long)(dateOfBirth - new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds;
            // This parameter is not nullable, so a caller must always pass a DateTime.
            // default(DateTime) converts to -62135596800.
            long __breastfeedingStartDate = (long)(breastfeedingStartDate - new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds;
            var __allergyIds = new List<int>(allergyIds).ToArray();
            var __moleculeIds = new List<int>(moleculeIds).ToArray();
            var __cim10Ids = new List<int>(cim10Ids).ToArray();
            // Each array is followed by its length, so empty sequences send a count of 0.
            IntPtr p = DrugPrescriptionAnalysisService_patientFromObjToJson2018(vapi, __dateOfBirth, gender, weight, height, weeksOfAmenorrhoea, __breastfeedingStartDate, creatinClearance, hepaticInsufficiency, __allergyIds, __allergyIds.Length, __moleculeIds, __moleculeIds.Length, __cim10Ids, __cim10Ids.Length);
            string s = "";
            if (p != IntPtr.Zero)
            {
                // The text is copied before ProductLine.String_release frees the native buffer.
                s = Marshal.PtrToStringAnsi(p);
                ProductLine.String_release(p);
            }
            return s;
        }

        /// <summary>
        /// The native call receives these values in the same positional order. The int and string
        /// sequences become arrays with counts, and startDate and endDate become Unix seconds.
        /// </summary>
        public string PrescriptionLineFromObjToJson2018(double quantity, int unitId, PosologyFrequencyType frequencyType, IEnumerable<int> frequencyDays, IEnumerable<int> routeIds, string productId, DrugType drugType, int duration, DurationType durationType, IEnumerable<string> doses, bool asNeeded, string lineId, DateTime startDate, DateTime endDate, LineStatus status, int groupId, LineGroupType groupType)
        {
            var __frequencyDays = new List<int>(frequencyDays).ToArray();
            var __routeIds = new List<int>(routeIds).ToArray();
            var __doses = new List<string>(doses).ToArray();
            // Same epoch conversion as in PatientFromObjToJson2018, including the truncation and
            // the disregard of Kind.
            long __startDate = (long)(startDate - new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds;
            long __endDate = (long)(endDate - new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds;
            IntPtr p = DrugPrescriptionAnalysisService_prescriptionLineFromObjToJson2018(vapi, quantity, unitId, frequencyType, __frequencyDays, __frequencyDays.Length, __routeIds, __routeIds.Length, productId, drugType, duration, durationType, __doses, __doses.Length, asNeeded, lineId, __startDate, __endDate, status, groupId, groupType);
            string s = "";
            if (p != IntPtr.Zero)
            {
                s = Marshal.PtrToStringAnsi(p);
                ProductLine.String_release(p);
            }
            return s;
        }
    }
}
