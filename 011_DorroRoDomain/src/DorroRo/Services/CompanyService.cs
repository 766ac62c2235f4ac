/*
 * Runs company searches in dorroro.dll and wraps the handles they return. GetInstance stores the
 * vapi value and returns this same object. Every search passes that stored vapi as its first
 * native argument, so GetInstance has to run before any search; until then vapi keeps its default
 * of zero. Each search maps a zero result handle to null. Otherwise it wraps the handle in a new
 * Company, CompanyList, CompanyCompanyTypeCoupleList or PagedResultCompany.
 */
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Services
{
    public class CompanyService : AbstractDalverexService<CompanyService>
    {
        [DllImport("dorroro.dll")]
        private static extern int CompanyService_getAllCompanies(int vapi, int pageNumber, int pageSize);

        [DllImport("dorroro.dll")]
        private static extern int CompanyService_searchById(int vapi, int companyId);

        [DllImport("dorroro.dll")]
        private static extern int CompanyService_searchByName(
            int vapi,
            [MarshalAs(UnmanagedType.LPStr)] string name);
        
        [DllImport("dorroro.dll")]
        private static extern int CompanyService_searchByPackId(int vapi, int packId);

        [DllImport("dorroro.dll")]
        private static extern int CompanyService_searchByPackageId(int vapi, int packageId);

        [DllImport("dorroro.dll")]
        private static extern int CompanyService_searchByProductId(int vapi, int productId);

        private int vapi;

        internal override CompanyService GetInstance(int vapi)
        {
            // Because the same instance is returned, calling this again replaces vapi for every
            // holder of this service.
            this.vapi = vapi;
            return this;
        }

        /// <summary>
        /// Get all companies (paginated)
        /// </summary>
        public PagedResultCompany GetAllCompanies(int pageNumber, int pageSize)
        {
            // The page number and page size are passed to the native call unchanged; no range
            // check is made here.
            var ptr = CompanyService_getAllCompanies(vapi, pageNumber, pageSize);
            return ptr == 0 ? null : new PagedResultCompany(ptr);
        }

        public Company SearchById(int companyId)
        {
            var ptr = CompanyService_searchById(vapi, companyId);
            return ptr == 0 ? null : new Company(ptr);
        }

        public CompanyList SearchByName(string name)
        {
            // The name is marshalled as a null-terminated ANSI string, as the LPStr attribute on
            // the native declaration specifies.
            var ptr = CompanyService_searchByName(vapi, name);
            return ptr == 0 ? null : new CompanyList(ptr);
        }

        public CompanyCompanyTypeCoupleList SearchByPackId(int packId)
        {
            var ptr = CompanyService_searchByPackId(vapi, packId);
            return ptr == 0 ? null : new CompanyCompanyTypeCoupleList(ptr);
        }

        public CompanyCompanyTypeCoupleList SearchByPackageId(int packageId)
        {
            var ptr = CompanyService_searchByPackageId(vapi, packageId);
            return ptr == 0 ? null : new CompanyCompanyTypeCoupleList(ptr);
        }

        public Company SearchByProductId(int productId)
        {
            var ptr = CompanyService_searchByProductId(vapi, productId);
            return ptr == 0 ? null : new Company(ptr);
        }

    }
}
