/*
 * Wraps the native posology functions in dorroro.dll behind managed methods. These check
 * prescribed doses, dose counts, daily doses and durations against a patient profile, and look up
 * units and administration routes by product, common name group, package or UCD id. Each public
 * method passes the handle stored in vapi as the first native argument, copies any id sequences
 * into arrays sent with their lengths, and wraps the returned int handle in a domain object, or
 * returns null when the handle is 0. GetInstance is the only code that assigns vapi, so it must
 * run on the object first. The one text lookup copies native characters into a managed string and
 * then releases the native buffer.
 */
using System;
using System.Runtime.InteropServices;
using DorroRo.Domain;
using System.Collections.Generic;

namespace DorroRo.Services
{
    /// <summary>
    /// Service used to retrieve doctors prescription doses of drugs.
    /// Service utilisé pour récupérer les posologies de prescription des médicaments.
    /// </summary>
    public class PosologyService : AbstractDalverexService<PosologyService>
    {
        /// <summary>
        /// Handle passed as the first argument of every native call. The field is private and only
        /// GetInstance assigns it, so until that runs on this object the value 0 is forwarded.
        /// </summary>
        private int vapi;

        /// <summary>
        /// Checks an active-principle dose for a common name group. The unit goes over as the
        /// DoseUnit enum value, and the bool is marshalled as a four-byte Win32 BOOL. Each id array
        /// is followed by its element count because the native side receives only a pointer to the
        /// first element. Callers treat a returned 0 as no result.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int PosologyService_checkActivePrincipleDoseForCommonNameGroupIdIndicationIdsRouteIds(int vapi, int commonNameGroupId, double dose, DoseUnit doseUnit, [MarshalAs(UnmanagedType.Bool)] bool administrationDividedPerTimeUnit, double frequency, PosologyFrequencyType frequencyType, int frequencyTypeDetail, int durationValue, DurationType durationType, int secondDurationValue, DurationType secondDurationType, int thirdDurationValue, DurationType thirdDurationType, Gender gender, float age, float weight, int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency, int[] indicationIds, int nindicationIds, int[] routeIds, int nrouteIds);

        /// <summary>
        /// Same argument layout as the common-name-group check, keyed by a product id instead; the
        /// caller wraps its handle as a PosologyAlertList rather than a group list.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int PosologyService_checkActivePrincipleDoseForProductIdIndicationIdsRouteIds(int vapi, int productId, double dose, DoseUnit doseUnit, [MarshalAs(UnmanagedType.Bool)] bool administrationDividedPerTimeUnit, double frequency, PosologyFrequencyType frequencyType, int frequencyTypeDetail, int durationValue, DurationType durationType, int secondDurationValue, DurationType secondDurationType, int thirdDurationValue, DurationType thirdDurationType, Gender gender, float age, float weight, int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency, int[] indicationIds, int nindicationIds, int[] routeIds, int nrouteIds);

        /// <summary>
        /// Daily-dose check by product with the unit given as a DoseUnit enum. Unlike the full
        /// checks, it takes only the frequency type: no frequency value, no divided-administration
        /// flag and no duration pairs.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int PosologyService_checkDailyActivePrincipleDoseByProductId(int vapi, int productId, double dose, DoseUnit doseUnit, PosologyFrequencyType frequencyType, Gender gender, float age, float weight, int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency, int[] indicationIds, int nindicationIds, int[] routeIds, int nrouteIds);

        /// <summary>
        /// Identical to the daily active-principle import except that the unit is a plain integer
        /// unit id instead of a DoseUnit enum.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int PosologyService_checkDailyDoseByProductId(int vapi, int productId, double dose, int unitId, PosologyFrequencyType frequencyType, Gender gender, float age, float weight, int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency, int[] indicationIds, int nindicationIds, int[] routeIds, int nrouteIds);

        /// <summary>
        /// Number-of-doses check for a common name group. It mirrors the active-principle group
        /// check argument for argument, except that the unit is an integer unit id.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int PosologyService_checkNumberOfDoseForCommonNameGroupIdIndicationIdsRouteIds(int vapi, int commonNameGroupId, double dose, int unitId, [MarshalAs(UnmanagedType.Bool)] bool administrationDividedPerTimeUnit, double frequency, PosologyFrequencyType frequencyType, int frequencyTypeDetail, int durationValue, DurationType durationType, int secondDurationValue, DurationType secondDurationType, int thirdDurationValue, DurationType thirdDurationType, Gender gender, float age, float weight, int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency, int[] indicationIds, int nindicationIds, int[] routeIds, int nrouteIds);

        /// <summary>
        /// Product-keyed counterpart of the number-of-doses group check; its handle is wrapped as a
        /// PosologyAlertList.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int PosologyService_checkNumberOfDoseForProductIdIndicationIdsRouteIds(int vapi, int productId, double dose, int unitId, [MarshalAs(UnmanagedType.Bool)] bool administrationDividedPerTimeUnit, double frequency, PosologyFrequencyType frequencyType, int frequencyTypeDetail, int durationValue, DurationType durationType, int secondDurationValue, DurationType secondDurationType, int thirdDurationValue, DurationType thirdDurationType, Gender gender, float age, float weight, int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency, int[] indicationIds, int nindicationIds, int[] routeIds, int nrouteIds);

        /// <summary>
        /// Checks one duration value and type for a product, together with the patient profile and
        /// both id lists; it takes no dose or frequency.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int PosologyService_checkTreatmentDurationByProductId(int vapi, int productId, int durationValue, DurationType durationType, Gender gender, float age, float weight, int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency, int[] indicationIds, int nindicationIds, int[] routeIds, int nrouteIds);

        /// <summary>
        /// Returns a handle to one page of units; the page number and page size are passed through
        /// with no check on this side.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int PosologyService_getAllUnits(int vapi, int pageNumber, int pageSize);

        /// <summary>
        /// The only import here that returns a pointer to native text instead of an int handle;
        /// GetAmmPosologyByProductId copies the text before handing the pointer back for release.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern IntPtr PosologyService_getAmmPosologyByProductId(int vapi, int productId);

        /// <summary>
        /// Looks up units for a list of ids, sent as an array plus its count.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int PosologyService_getPosologyUnitsByIds(int vapi, int[] unitIds, int nunitIds);

        /// <summary>
        /// Same signature as the unit-by-ids lookup but a separate native entry point, used for
        /// related units.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int PosologyService_getRelatedPosologyUnitsByIds(int vapi, int[] unitIds, int nunitIds);

        /// <summary>
        /// Search that takes the patient profile and both id lists but no dose, unit or frequency.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int PosologyService_searchActivePrincipleDosesByProductId(int vapi, int productId, Gender gender, float age, float weight, int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency, int[] indicationIds, int nindicationIds, int[] routeIds, int nrouteIds);

        /// <summary>
        /// Dose units for a common name group; the only argument besides the handle is the group
        /// id.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int PosologyService_searchDoseUnitByCommonNameGroupId(int vapi, int commonNameGroupId);

        /// <summary>
        /// Product-keyed counterpart of the dose-unit lookup for a group.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int PosologyService_searchDoseUnitByProductId(int vapi, int productId);

        /// <summary>
        /// Same argument list as the active-principle dose search, but a different entry point
        /// whose handle is wrapped as NumberOfDosesList.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int PosologyService_searchDosesByProductId(int vapi, int productId, Gender gender, float age, float weight, int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency, int[] indicationIds, int nindicationIds, int[] routeIds, int nrouteIds);

        /// <summary>
        /// Route search for a group. It takes indication ids but no route ids, so there is only one
        /// array and count pair.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int PosologyService_searchPosologyRouteByCommonNameGroupId(int vapi, int commonNameGroupId, Gender gender, float age, float weight, int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency, int[] indicationIds, int nindicationIds);

        /// <summary>
        /// Product-keyed route search with the same single indication array as the group version.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int PosologyService_searchPosologyRouteByProductId(int vapi, int productId, Gender gender, float age, float weight, int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency, int[] indicationIds, int nindicationIds);

        /// <summary>
        /// Posology units for a common name group; the caller wraps the result in the
        /// group-specific unit list.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int PosologyService_searchPosologyUnitByCommonNameGroupId(int vapi, int commonNameGroupId);

        /// <summary>
        /// Posology units by package id.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int PosologyService_searchPosologyUnitByPackageId(int vapi, int packageId);

        /// <summary>
        /// Posology units by product id.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int PosologyService_searchPosologyUnitByProductId(int vapi, int productId);

        /// <summary>
        /// Posology units by UCD id.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int PosologyService_searchPosologyUnitByUcdId(int vapi, int ucdId);

        /// <summary>
        /// Prescription units for a common name group, wrapped like the group posology-unit search.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int PosologyService_searchPrescriptionUnitsByCommonNameGroupId(int vapi, int commonNameGroupId);

        /// <summary>
        /// Prescription units by package; the native parameter is named packageId although the
        /// entry point says Pack.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int PosologyService_searchPrescriptionUnitsByPackId(int vapi, int packageId);

        /// <summary>
        /// Prescription units by product id.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int PosologyService_searchPrescriptionUnitsByProductId(int vapi, int productId);

        /// <summary>
        /// Prescription units by UCD id.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int PosologyService_searchPrescriptionUnitsByUcdId(int vapi, int ucdId);

        /// <summary>
        /// Routes for a common name group, without patient data or indication filtering.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int PosologyService_searchRoutesByCommonNameGroupId(int vapi, int commonNameGroupId);

        /// <summary>
        /// Routes by package id.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int PosologyService_searchRoutesByPackId(int vapi, int packId);

        /// <summary>
        /// Routes by product id.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int PosologyService_searchRoutesByProductId(int vapi, int productId);

        /// <summary>
        /// Routes by UCD id.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int PosologyService_searchRoutesByUcdId(int vapi, int ucdId);

        /// <summary>
        /// Stores the handle and returns this same object rather than a new one. Calling it again
        /// with another handle therefore changes the handle used by every later call on this
        /// instance, including calls made through references obtained earlier.
        /// </summary>
        internal override PosologyService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        /// <summary>
        /// Materialises both id sequences, calls the native group check, and wraps the handle in a
        /// CommonNameGroupPosologyAlertList. A returned 0 gives null, not an empty list, so callers
        /// must test for null. For example, indication ids {12, 40} and an empty route sequence go
        /// over as a two-element array with count 2 and a zero-length array with count 0.
        /// </summary>
        public CommonNameGroupPosologyAlertList CheckActivePrincipleDoseForCommonNameGroupIdIndicationIdsRouteIds(int commonNameGroupId, double dose, DoseUnit doseUnit, bool administrationDividedPerTimeUnit, double frequency, PosologyFrequencyType frequencyType, int frequencyTypeDetail, int durationValue, DurationType durationType, int secondDurationValue, DurationType secondDurationType, int thirdDurationValue, DurationType thirdDurationType, Gender gender, float age, float weight, int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency, IEnumerable<int> indicationIds, IEnumerable<int> routeIds)
        {
            int resultAddr;
            
            // The List constructor enumerates the sequence once and throws ArgumentNullException
            // if it is null, so a null argument fails here before any native call. An empty
            // sequence yields a zero-length array.
            int[] indicationIdsArray = new List<int>(indicationIds).ToArray();
            int[] routeIdsArray = new List<int>(routeIds).ToArray();
            
            // The counts come from the arrays just built, so each array and its length always
            // agree. The arguments must keep the exact order of the extern signature because the
            // native side matches them by position only.
            resultAddr = PosologyService_checkActivePrincipleDoseForCommonNameGroupIdIndicationIdsRouteIds(vapi, commonNameGroupId, dose, doseUnit, administrationDividedPerTimeUnit, frequency, frequencyType, frequencyTypeDetail, durationValue, durationType, secondDurationValue, secondDurationType, thirdDurationValue, thirdDurationType, gender, age, weight, height, creatinClearance, hepaticInsufficiency, indicationIdsArray, indicationIdsArray.Length, routeIdsArray, routeIdsArray.Length);

            // 0 is the only value treated as no result. Any other value, including a negative one,
            // is passed on as a handle.
            if (resultAddr != 0)
            {
                return new CommonNameGroupPosologyAlertList(resultAddr);
            }

            return null;
        }

        /// <summary>
        /// Product version of the active-principle check. It uses the same conversion, call and
        /// null-on-0 rule, but wraps the handle as PosologyAlertList.
        /// </summary>
        public PosologyAlertList CheckActivePrincipleDoseForProductIdIndicationIdsRouteIds(int productId, double dose, DoseUnit doseUnit, bool administrationDividedPerTimeUnit, double frequency, PosologyFrequencyType frequencyType, int frequencyTypeDetail, int durationValue, DurationType durationType, int secondDurationValue, DurationType secondDurationType, int thirdDurationValue, DurationType thirdDurationType, Gender gender, float age, float weight, int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency, IEnumerable<int> indicationIds, IEnumerable<int> routeIds)
        {
            int resultAddr;
            
            int[] indicationIdsArray = new List<int>(indicationIds).ToArray();
            int[] routeIdsArray = new List<int>(routeIds).ToArray();
            
            // The same three duration value and type pairs are forwarded in slot order; whatever
            // the caller supplied for each slot reaches the native side unchanged.
            resultAddr = PosologyService_checkActivePrincipleDoseForProductIdIndicationIdsRouteIds(vapi, productId, dose, doseUnit, administrationDividedPerTimeUnit, frequency, frequencyType, frequencyTypeDetail, durationValue, durationType, secondDurationValue, secondDurationType, thirdDurationValue, thirdDurationType, gender, age, weight, height, creatinClearance, hepaticInsufficiency, indicationIdsArray, indicationIdsArray.Length, routeIdsArray, routeIdsArray.Length);

            if (resultAddr != 0)
            {
                return new PosologyAlertList(resultAddr);
            }

            return null;
        }

        /// <summary>
        /// Runs the daily active-principle check. Of the frequency data only frequencyType is
        /// forwarded, and the handle is wrapped as PosologyAlerts, a different wrapper from the
        /// alert lists the full checks return.
        /// </summary>
        public PosologyAlerts CheckDailyActivePrincipleDoseByProductId(int productId, double dose, DoseUnit doseUnit, PosologyFrequencyType frequencyType, Gender gender, float age, float weight, int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency, IEnumerable<int> indicationIds, IEnumerable<int> routeIds)
        {
            int resultAddr;
            
            int[] indicationIdsArray = new List<int>(indicationIds).ToArray();
            int[] routeIdsArray = new List<int>(routeIds).ToArray();
            
            resultAddr = PosologyService_checkDailyActivePrincipleDoseByProductId(vapi, productId, dose, doseUnit, frequencyType, gender, age, weight, height, creatinClearance, hepaticInsufficiency, indicationIdsArray, indicationIdsArray.Length, routeIdsArray, routeIdsArray.Length);

            if (resultAddr != 0)
            {
                return new PosologyAlerts(resultAddr);
            }

            return null;
        }

        /// <summary>
        /// Same flow as CheckDailyActivePrincipleDoseByProductId, but the unit is an integer unit
        /// id forwarded unchanged rather than a DoseUnit value.
        /// </summary>
        public PosologyAlerts CheckDailyDoseByProductId(int productId, double dose, int unitId, PosologyFrequencyType frequencyType, Gender gender, float age, float weight, int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency, IEnumerable<int> indicationIds, IEnumerable<int> routeIds)
        {
            int resultAddr;
            
            int[] indicationIdsArray = new List<int>(indicationIds).ToArray();
            int[] routeIdsArray = new List<int>(routeIds).ToArray();
            
            resultAddr = PosologyService_checkDailyDoseByProductId(vapi, productId, dose, unitId, frequencyType, gender, age, weight, height, creatinClearance, hepaticInsufficiency, indicationIdsArray, indicationIdsArray.Length, routeIdsArray, routeIdsArray.Length);

            if (resultAddr != 0)
            {
                return new PosologyAlerts(resultAddr);
            }

            return null;
        }

        /// <summary>
        /// Dose-count variant for a common name group. The flow is identical to the
        /// active-principle group check, with unitId in place of the DoseUnit enum and the same
        /// group-specific wrapper.
        /// </summary>
        public CommonNameGroupPosologyAlertList CheckNumberOfDoseForCommonNameGroupIdIndicationIdsRouteIds(int commonNameGroupId, double dose, int unitId, bool administrationDividedPerTimeUnit, double frequency, PosologyFrequencyType frequencyType, int frequencyTypeDetail, int durationValue, DurationType durationType, int secondDurationValue, DurationType secondDurationType, int thirdDurationValue, DurationType thirdDurationType, Gender gender, float age, float weight, int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency, IEnumerable<int> indicationIds, IEnumerable<int> routeIds)
        {
            int resultAddr;
            
            int[] indicationIdsArray = new List<int>(indicationIds).ToArray();
            int[] routeIdsArray = new List<int>(routeIds).ToArray();
            
            // All three duration pairs are always sent, and the bool is converted to a Win32 BOOL
            // by the marshalling attribute on the import.
            resultAddr = PosologyService_checkNumberOfDoseForCommonNameGroupIdIndicationIdsRouteIds(vapi, commonNameGroupId, dose, unitId, administrationDividedPerTimeUnit, frequency, frequencyType, frequencyTypeDetail, durationValue, durationType, secondDurationValue, secondDurationType, thirdDurationValue, thirdDurationType, gender, age, weight, height, creatinClearance, hepaticInsufficiency, indicationIdsArray, indicationIdsArray.Length, routeIdsArray, routeIdsArray.Length);

            if (resultAddr != 0)
            {
                return new CommonNameGroupPosologyAlertList(resultAddr);
            }

            return null;
        }

        /// <summary>
        /// Product version of the dose-count check. It converts both id lists, calls the import and
        /// wraps a non-zero handle as PosologyAlertList, otherwise returning null.
        /// </summary>
        public PosologyAlertList CheckNumberOfDoseForProductIdIndicationIdsRouteIds(int productId, double dose, int unitId, bool administrationDividedPerTimeUnit, double frequency, PosologyFrequencyType frequencyType, int frequencyTypeDetail, int durationValue, DurationType durationType, int secondDurationValue, DurationType secondDurationType, int thirdDurationValue, DurationType thirdDurationType, Gender gender, float age, float weight, int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency, IEnumerable<int> indicationIds, IEnumerable<int> routeIds)
        {
            int resultAddr;
            
            int[] indicationIdsArray = new List<int>(indicationIds).ToArray();
            int[] routeIdsArray = new List<int>(routeIds).ToArray();
            
            resultAddr = PosologyService_checkNumberOfDoseForProductIdIndicationIdsRouteIds(vapi, productId, dose, unitId, administrationDividedPerTimeUnit, frequency, frequencyType, frequencyTypeDetail, durationValue, durationType, secondDurationValue, secondDurationType, thirdDurationValue, thirdDurationType, gender, age, weight, height, creatinClearance, hepaticInsufficiency, indicationIdsArray, indicationIdsArray.Length, routeIdsArray, routeIdsArray.Length);

            if (resultAddr != 0)
            {
                return new PosologyAlertList(resultAddr);
            }

            return null;
        }

        /// <summary>
        /// Forwards one duration value and type with the profile and id lists, and returns
        /// PosologyAlerts, or null on a 0 handle.
        /// </summary>
        public PosologyAlerts CheckTreatmentDurationByProductId(int productId, int durationValue, DurationType durationType, Gender gender, float age, float weight, int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency, IEnumerable<int> indicationIds, IEnumerable<int> routeIds)
        {
            int resultAddr;
            
            // The id lists are converted even though no dose is checked, because the native call
            // still expects both arrays with their counts.
            int[] indicationIdsArray = new List<int>(indicationIds).ToArray();
            int[] routeIdsArray = new List<int>(routeIds).ToArray();
            
            resultAddr = PosologyService_checkTreatmentDurationByProductId(vapi, productId, durationValue, durationType, gender, age, weight, height, creatinClearance, hepaticInsufficiency, indicationIdsArray, indicationIdsArray.Length, routeIdsArray, routeIdsArray.Length);

            if (resultAddr != 0)
            {
                return new PosologyAlerts(resultAddr);
            }

            return null;
        }

        /// <summary>
        /// Wraps a page of units in PagedResultUnit. There are no id lists to convert, so the
        /// handle goes straight from the call to the wrapper, or null is returned on 0.
        /// </summary>
        public PagedResultUnit GetAllUnits(int pageNumber, int pageSize)
        {
            int resultAddr = PosologyService_getAllUnits(vapi, pageNumber, pageSize);

            if (resultAddr != 0)
            {
                return new PagedResultUnit(resultAddr);
            }

            return null;
        }

        /// <summary>
        /// Unlike every other method here, this returns an empty string instead of null when the
        /// native side returns no pointer. Callers therefore cannot tell an empty text from a
        /// missing one.
        /// </summary>
        public String GetAmmPosologyByProductId(int productId)
        {
            String result;
            //read IntPtr, convert it to a String and release memory
            IntPtr resultAddr = PosologyService_getAmmPosologyByProductId(vapi, productId);
            
            // IntPtr.Zero is the only pointer that skips both reading and release.
            if (resultAddr != IntPtr.Zero)
            {
                // PtrToStringAnsi reads bytes up to the first zero byte and copies them into a new
                // managed string, so the result stays valid after the native buffer is freed.
                result = Marshal.PtrToStringAnsi(resultAddr);
                // Release must come after the copy, because swapping these two steps would read
                // freed memory. The release goes through the import declared on ProductLine, since
                // this class declares none for strings.
                ProductLine.String_release(resultAddr);
            }
            else
            {
                result = "";
            }
            return result;
        }

        /// <summary>
        /// Converts the ids to an array and wraps the handle in a PosologyUnitList. A null sequence
        /// throws before the native call, and an empty one is sent with count 0.
        /// </summary>
        public PosologyUnitList GetPosologyUnitsByIds(IEnumerable<int> unitIds)
        {
            int resultAddr;
            
            int[] unitIdsArray = new List<int>(unitIds).ToArray();
            
            resultAddr = PosologyService_getPosologyUnitsByIds(vapi, unitIdsArray, unitIdsArray.Length);

            if (resultAddr != 0)
            {
                return new PosologyUnitList(resultAddr);
            }

            return null;
        }

        /// <summary>
        /// Same flow as GetPosologyUnitsByIds but through the related-units import. Both return the
        /// same wrapper type, so callers cannot tell the two results apart by type.
        /// </summary>
        public PosologyUnitList GetRelatedPosologyUnitsByIds(IEnumerable<int> unitIds)
        {
            int resultAddr;
            
            int[] unitIdsArray = new List<int>(unitIds).ToArray();
            
            resultAddr = PosologyService_getRelatedPosologyUnitsByIds(vapi, unitIdsArray, unitIdsArray.Length);

            if (resultAddr != 0)
            {
                return new PosologyUnitList(resultAddr);
            }

            return null;
        }

        /// <summary>
        /// Searches active-principle doses for a product from the profile and both id lists,
        /// returning an ActivePrincipleDosesList or null on a 0 handle.
        /// </summary>
        public ActivePrincipleDosesList SearchActivePrincipleDosesByProductId(int productId, Gender gender, float age, float weight, int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency, IEnumerable<int> indicationIds, IEnumerable<int> routeIds)
        {
            int resultAddr;
            
            int[] indicationIdsArray = new List<int>(indicationIds).ToArray();
            int[] routeIdsArray = new List<int>(routeIds).ToArray();
            
            resultAddr = PosologyService_searchActivePrincipleDosesByProductId(vapi, productId, gender, age, weight, height, creatinClearance, hepaticInsufficiency, indicationIdsArray, indicationIdsArray.Length, routeIdsArray, routeIdsArray.Length);

            if (resultAddr != 0)
            {
                return new ActivePrincipleDosesList(resultAddr);
            }

            return null;
        }

        /// <summary>
        /// Dose units for a group. The handle is wrapped as a DoseUnitList, the same type the
        /// product lookup returns.
        /// </summary>
        public DoseUnitList SearchDoseUnitByCommonNameGroupId(int commonNameGroupId)
        {
            int resultAddr = PosologyService_searchDoseUnitByCommonNameGroupId(vapi, commonNameGroupId);

            if (resultAddr != 0)
            {
                return new DoseUnitList(resultAddr);
            }

            return null;
        }

        /// <summary>
        /// Product-keyed dose-unit lookup with the same null-on-0 rule.
        /// </summary>
        public DoseUnitList SearchDoseUnitByProductId(int productId)
        {
            int resultAddr = PosologyService_searchDoseUnitByProductId(vapi, productId);

            if (resultAddr != 0)
            {
                return new DoseUnitList(resultAddr);
            }

            return null;
        }

        /// <summary>
        /// Same flow as SearchActivePrincipleDosesByProductId apart from the import called and the
        /// NumberOfDosesList wrapper.
        /// </summary>
        public NumberOfDosesList SearchDosesByProductId(int productId, Gender gender, float age, float weight, int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency, IEnumerable<int> indicationIds, IEnumerable<int> routeIds)
        {
            int resultAddr;
            
            int[] indicationIdsArray = new List<int>(indicationIds).ToArray();
            int[] routeIdsArray = new List<int>(routeIds).ToArray();
            
            resultAddr = PosologyService_searchDosesByProductId(vapi, productId, gender, age, weight, height, creatinClearance, hepaticInsufficiency, indicationIdsArray, indicationIdsArray.Length, routeIdsArray, routeIdsArray.Length);

            if (resultAddr != 0)
            {
                return new NumberOfDosesList(resultAddr);
            }

            return null;
        }

        /// <summary>
        /// Only indication ids are converted, because the route searches take no route list. The
        /// result is a group-specific route list, whereas the product version returns a plain
        /// RouteList.
        /// </summary>
        public CommonNameGroupPosologyRouteList SearchPosologyRouteByCommonNameGroupId(int commonNameGroupId, Gender gender, float age, float weight, int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency, IEnumerable<int> indicationIds)
        {
            int resultAddr;
            
            int[] indicationIdsArray = new List<int>(indicationIds).ToArray();
            
            resultAddr = PosologyService_searchPosologyRouteByCommonNameGroupId(vapi, commonNameGroupId, gender, age, weight, height, creatinClearance, hepaticInsufficiency, indicationIdsArray, indicationIdsArray.Length);

            if (resultAddr != 0)
            {
                return new CommonNameGroupPosologyRouteList(resultAddr);
            }

            return null;
        }

        /// <summary>
        /// Product-keyed route search. It converts the indication ids only and wraps a non-zero
        /// handle as RouteList.
        /// </summary>
        public RouteList SearchPosologyRouteByProductId(int productId, Gender gender, float age, float weight, int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency, IEnumerable<int> indicationIds)
        {
            int resultAddr;
            
            int[] indicationIdsArray = new List<int>(indicationIds).ToArray();
            
            resultAddr = PosologyService_searchPosologyRouteByProductId(vapi, productId, gender, age, weight, height, creatinClearance, hepaticInsufficiency, indicationIdsArray, indicationIdsArray.Length);

            if (resultAddr != 0)
            {
                return new RouteList(resultAddr);
            }

            return null;
        }

        /// <summary>
        /// Returns the group-specific CommonNameGroupPosologyUnitList, whereas the package, product
        /// and UCD lookups below wrap their handles as PosologyUnitList.
        /// </summary>
        public CommonNameGroupPosologyUnitList SearchPosologyUnitByCommonNameGroupId(int commonNameGroupId)
        {
            int resultAddr = PosologyService_searchPosologyUnitByCommonNameGroupId(vapi, commonNameGroupId);

            if (resultAddr != 0)
            {
                return new CommonNameGroupPosologyUnitList(resultAddr);
            }

            return null;
        }

        /// <summary>
        /// Package-keyed posology units; the id goes to the native call unchanged.
        /// </summary>
        public PosologyUnitList SearchPosologyUnitByPackageId(int packageId)
        {
            int resultAddr = PosologyService_searchPosologyUnitByPackageId(vapi, packageId);

            if (resultAddr != 0)
            {
                return new PosologyUnitList(resultAddr);
            }

            return null;
        }

        /// <summary>
        /// Product-keyed posology units, wrapped as PosologyUnitList or null on 0.
        /// </summary>
        public PosologyUnitList SearchPosologyUnitByProductId(int productId)
        {
            int resultAddr = PosologyService_searchPosologyUnitByProductId(vapi, productId);

            if (resultAddr != 0)
            {
                return new PosologyUnitList(resultAddr);
            }

            return null;
        }

        /// <summary>
        /// UCD-keyed posology units, with the same wrapper and null rule.
        /// </summary>
        public PosologyUnitList SearchPosologyUnitByUcdId(int ucdId)
        {
            int resultAddr = PosologyService_searchPosologyUnitByUcdId(vapi, ucdId);

            if (resultAddr != 0)
            {
                return new PosologyUnitList(resultAddr);
            }

            return null;
        }

        /// <summary>
        /// Prescription-unit lookup for a group. It shares its wrapper type with
        /// SearchPosologyUnitByCommonNameGroupId, so the two results have the same shape.
        /// </summary>
        public CommonNameGroupPosologyUnitList SearchPrescriptionUnitsByCommonNameGroupId(int commonNameGroupId)
        {
            int resultAddr = PosologyService_searchPrescriptionUnitsByCommonNameGroupId(vapi, commonNameGroupId);

            if (resultAddr != 0)
            {
                return new CommonNameGroupPosologyUnitList(resultAddr);
            }

            return null;
        }

        /// <summary>
        /// The method and import say Pack while the parameter says package; the value is forwarded
        /// as is.
        /// </summary>
        public PosologyUnitList SearchPrescriptionUnitsByPackId(int packageId)
        {
            int resultAddr = PosologyService_searchPrescriptionUnitsByPackId(vapi, packageId);

            if (resultAddr != 0)
            {
                return new PosologyUnitList(resultAddr);
            }

            return null;
        }

        /// <summary>
        /// Product-keyed prescription units, wrapped as PosologyUnitList.
        /// </summary>
        public PosologyUnitList SearchPrescriptionUnitsByProductId(int productId)
        {
            int resultAddr = PosologyService_searchPrescriptionUnitsByProductId(vapi, productId);

            if (resultAddr != 0)
            {
                return new PosologyUnitList(resultAddr);
            }

            return null;
        }

        /// <summary>
        /// UCD-keyed prescription units, wrapped as PosologyUnitList.
        /// </summary>
        public PosologyUnitList SearchPrescriptionUnitsByUcdId(int ucdId)
        {
            int resultAddr = PosologyService_searchPrescriptionUnitsByUcdId(vapi, ucdId);

            if (resultAddr != 0)
            {
                return new PosologyUnitList(resultAddr);
            }

            return null;
        }

        /// <summary>
        /// Routes for a group come back as a plain RouteList, unlike
        /// SearchPosologyRouteByCommonNameGroupId, which uses a group-specific list and also
        /// filters by patient data.
        /// </summary>
        public RouteList SearchRoutesByCommonNameGroupId(int commonNameGroupId)
        {
            int resultAddr = PosologyService_searchRoutesByCommonNameGroupId(vapi, commonNameGroupId);

            if (resultAddr != 0)
            {
                return new RouteList(resultAddr);
            }

            return null;
        }

        /// <summary>
        /// Package-keyed route lookup, wrapped as RouteList or null on 0.
        /// </summary>
        public RouteList SearchRoutesByPackId(int packId)
        {
            int resultAddr = PosologyService_searchRoutesByPackId(vapi, packId);

            if (resultAddr != 0)
            {
                return new RouteList(resultAddr);
            }

            return null;
        }

        /// <summary>
        /// Product-keyed route lookup without patient data, unlike SearchPosologyRouteByProductId.
        /// </summary>
        public RouteList SearchRoutesByProductId(int productId)
        {
            int resultAddr = PosologyService_searchRoutesByProductId(vapi, productId);

            if (resultAddr != 0)
            {
                return new RouteList(resultAddr);
            }

            return null;
        }

        /// <summary>
        /// UCD-keyed route lookup, the same shape as the package and product versions.
        /// </summary>
        public RouteList SearchRoutesByUcdId(int ucdId)
        {
            int resultAddr = PosologyService_searchRoutesByUcdId(vapi, ucdId);

            if (resultAddr != 0)
            {
                return new RouteList(resultAddr);
            }

            return null;
        }
    }
}
