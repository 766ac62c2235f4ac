/*
 * Wraps a native analysis handle that exposes one Alert and one Molecule. Each is fetched as a
 * handle from dorroro.dll and wrapped anew on every property read.
 */
namespace DorroRo.Domain
{
    using System.Runtime.InteropServices;

    public class AllergyUnknownMoleculeAnalysis : DalverexBean
    {
        [DllImport("dorroro.dll")] internal static extern int AllergyUnknownMoleculeAnalysis_getAlert(int instance);
        [DllImport("dorroro.dll")] internal static extern int AllergyUnknownMoleculeAnalysis_getMolecule(int instance);
        
        [DllImport("dorroro.dll")] internal static extern void AllergyUnknownMoleculeAnalysis_release(int list);

        internal AllergyUnknownMoleculeAnalysis(int pointer) : base(pointer)
        {

        }

        /// <summary>
        /// Skips the release when Dispose has already run and zeroed the handle.
        /// </summary>
        ~AllergyUnknownMoleculeAnalysis()
        {
            if(_pointer!=0)
            {
                AllergyUnknownMoleculeAnalysis_release(_pointer);
            }
        }
        public void Dispose()
        {
            AllergyUnknownMoleculeAnalysis_release(_pointer);
            _pointer = 0;
        }
        public DorroRo.Domain.Alert Alert
        {
            get {
                // Each read builds a new Alert wrapper over the returned handle, so two reads give
                // two distinct managed objects. A zero handle gives null.
                var pointer = AllergyUnknownMoleculeAnalysis_getAlert(_pointer);
                if(pointer!=0)
                {
                    return new DorroRo.Domain.Alert(pointer);
                }
                return null;
            }
        }
        public DorroRo.Domain.Molecule Molecule
        {
            get {
                var pointer = AllergyUnknownMoleculeAnalysis_getMolecule(_pointer);
                if(pointer!=0)
                {
                    return new DorroRo.Domain.Molecule(pointer);
                }
                return null;
            }
        }
    }
}
