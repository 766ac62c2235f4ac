/*
 * Exposes product lookups from the native library dorroro to managed code, with one P/Invoke
 * import per query and a public method that wraps each import. Each public method copies any
 * sequence arguments into arrays with explicit counts. It then calls the matching extern function
 * with the vapi handle as the first argument and turns the returned integer into a domain wrapper
 * object, or into null when the integer is zero. GetInstance has to run before any query, because
 * it stores the handle that every call passes on, and that field is the only state the methods
 * share. HasCommonNameGroupSafetyAlert is the one exception to the wrapping step: it returns the
 * native enum value unchanged.
 */
namespace DorroRo.Services {
using DorroRo.Domain;
using System.Collections.Generic;
using System.Runtime.InteropServices;
/// <summary>
/// The class passes itself as the type argument to its base, which fits the GetInstance override
/// below returning ProductService.
/// </summary>
public class ProductService : AbstractDalverexService<ProductService> {
  /// <summary>
  /// This is the native handle given as the first argument to every extern call. GetInstance sets
  /// it. Until then it holds int's default of zero, so any query made earlier sends that zero to
  /// the library.
  /// </summary>
  private int vapi;
  /// <summary>
  /// Each import names its EntryPoint explicitly, so the C# name could change without breaking the
  /// link. The parameter order and types must still match the exported function, because the
  /// marshaller works only from this declaration. The int return is read by the wrappers as a
  /// handle to a native result.
  /// </summary>
  [DllImport("dorroro", EntryPoint="ProductService_directSearchByName")]
  private static extern int ProductService_directSearchByName(int vapi,[MarshalAs(UnmanagedType.LPStr)] string name);
  /// <summary>
  /// Each array is paired with an explicit count because a marshalled C array carries no length.
  /// The order is name, marketStatuses, filter, types, aggregates, then paging, and the
  /// getAllProducts import below uses a different order.
  /// </summary>
  [DllImport("dorroro", EntryPoint="ProductService_getAllProductFull")]
  private static extern int ProductService_getAllProductFull(int vapi,[MarshalAs(UnmanagedType.LPStr)] string name,MarketStatus[] marketStatuses,int nmarketStatuses,ProductApiFilter productApiFilter,ProductType[] types,int ntypes,Aggregate[] aggregates,int naggregates,int pageNumber,int pageSize);
  /// <summary>
  /// This import takes types before marketStatuses and has no name or aggregates. If the
  /// declaration were reordered while the export stayed the same, the library would read each array
  /// as the other enum kind.
  /// </summary>
  [DllImport("dorroro", EntryPoint="ProductService_getAllProducts")]
  private static extern int ProductService_getAllProducts(int vapi,ProductApiFilter productApiFilter,ProductType[] types,int ntypes,MarketStatus[] marketStatuses,int nmarketStatuses,int pageNumber,int pageSize);
  /// <summary>
  /// The single-product getters take only the handle and a productId. The wrappers treat a zero
  /// return as no result.
  /// </summary>
  [DllImport("dorroro", EntryPoint="ProductService_getAsmr")]
  private static extern int ProductService_getAsmr(int vapi,int productId);
  [DllImport("dorroro", EntryPoint="ProductService_getGalenicForm")]
  private static extern int ProductService_getGalenicForm(int vapi,int productId);
  [DllImport("dorroro", EntryPoint="ProductService_getPrescriptionMode")]
  private static extern int ProductService_getPrescriptionMode(int vapi,int productId);
  [DllImport("dorroro", EntryPoint="ProductService_getProductFullByIds")]
  private static extern int ProductService_getProductFullByIds(int vapi,int[] productIds,int nproductIds,Aggregate[] aggregates,int naggregates);
  [DllImport("dorroro", EntryPoint="ProductService_getRestrictedPrescriptions")]
  private static extern int ProductService_getRestrictedPrescriptions(int vapi,int productId);
  [DllImport("dorroro", EntryPoint="ProductService_getRoute")]
  private static extern int ProductService_getRoute(int vapi,int productId);
  [DllImport("dorroro", EntryPoint="ProductService_getSmr")]
  private static extern int ProductService_getSmr(int vapi,int productId);
  [DllImport("dorroro", EntryPoint="ProductService_getUnits")]
  private static extern int ProductService_getUnits(int vapi,int productId);
  /// <summary>
  /// This import returns SafetyAlertStatus directly, so the enum comes back by value as its
  /// underlying integer. No handle or null check is involved.
  /// </summary>
  [DllImport("dorroro", EntryPoint="ProductService_hasCommonNameGroupSafetyAlert")]
  private static extern SafetyAlertStatus ProductService_hasCommonNameGroupSafetyAlert(int vapi,int productId);
  /// <summary>
  /// Paged searches pass pageNumber and pageSize straight through with no range check in this
  /// class. How zero, negative or oversized values behave is up to the library.
  /// </summary>
  [DllImport("dorroro", EntryPoint="ProductService_searchByAldId")]
  private static extern int ProductService_searchByAldId(int vapi,int aldId,int pageNumber,int pageSize);
  [DllImport("dorroro", EntryPoint="ProductService_searchByAtcId")]
  private static extern int ProductService_searchByAtcId(int vapi,int atcId);
  [DllImport("dorroro", EntryPoint="ProductService_searchByAtcIds")]
  private static extern int ProductService_searchByAtcIds(int vapi,int[] atcIds,int natcIds);
  [DllImport("dorroro", EntryPoint="ProductService_searchByBiosimilarGroupId")]
  private static extern int ProductService_searchByBiosimilarGroupId(int vapi,int biosimilarGroupId,int pageNumber,int pageSize);
  [DllImport("dorroro", EntryPoint="ProductService_searchByCis")]
  private static extern int ProductService_searchByCis(int vapi,[MarshalAs(UnmanagedType.LPStr)] string cis);
  /// <summary>
  /// ArraySubType LPStr marshals each string element as its own ANSI char pointer. The native side
  /// sees an array of pointers whose length comes from ncis, and a null element arrives as a null
  /// pointer.
  /// </summary>
  [DllImport("dorroro", EntryPoint="ProductService_searchByCodes")]
  private static extern int ProductService_searchByCodes(int vapi,[MarshalAs(UnmanagedType.LPArray, ArraySubType=UnmanagedType.LPStr)] string[] cis,int ncis);
  [DllImport("dorroro", EntryPoint="ProductService_searchByCommonNameGroupId")]
  private static extern int ProductService_searchByCommonNameGroupId(int vapi,int commonNameGroupId);
  [DllImport("dorroro", EntryPoint="ProductService_searchByCompanyId")]
  private static extern int ProductService_searchByCompanyId(int vapi,int companyId);
  [DllImport("dorroro", EntryPoint="ProductService_searchByContraIndicationId")]
  private static extern int ProductService_searchByContraIndicationId(int vapi,int contraIndicationId);
  [DllImport("dorroro", EntryPoint="ProductService_searchByDrugInteractionClassId")]
  private static extern int ProductService_searchByDrugInteractionClassId(int vapi,int drugInteractionClassId);
  [DllImport("dorroro", EntryPoint="ProductService_searchByEphmraId")]
  private static extern int ProductService_searchByEphmraId(int vapi,int ephmraId);
  [DllImport("dorroro", EntryPoint="ProductService_searchByFoodInteractionId")]
  private static extern int ProductService_searchByFoodInteractionId(int vapi,int foodInteractionId);
  [DllImport("dorroro", EntryPoint="ProductService_searchByGenericGroupId")]
  private static extern int ProductService_searchByGenericGroupId(int vapi,int genericGroupId);
  [DllImport("dorroro", EntryPoint="ProductService_searchById")]
  private static extern int ProductService_searchById(int vapi,int productId);
  [DllImport("dorroro", EntryPoint="ProductService_searchByIds")]
  private static extern int ProductService_searchByIds(int vapi,int[] productIds,int nproductIds);
  [DllImport("dorroro", EntryPoint="ProductService_searchByIndicationGroupId")]
  private static extern int ProductService_searchByIndicationGroupId(int vapi,int indicationGroupId);
  [DllImport("dorroro", EntryPoint="ProductService_searchByIndicationId")]
  private static extern int ProductService_searchByIndicationId(int vapi,int indicationId);
  [DllImport("dorroro", EntryPoint="ProductService_searchByIndicationLESCode")]
  private static extern int ProductService_searchByIndicationLESCode(int vapi,[MarshalAs(UnmanagedType.LPStr)] string indicationLESCode,int pageNumber,int pageSize);
  [DllImport("dorroro", EntryPoint="ProductService_searchByIndicationsGroupId")]
  private static extern int ProductService_searchByIndicationsGroupId(int vapi,int indicationsGroupId);
  /// <summary>
  /// operatorType is marshalled as its underlying integer and sits between the counted id array and
  /// the paging pair, matching the export.
  /// </summary>
  [DllImport("dorroro", EntryPoint="ProductService_searchByIndicatorIds")]
  private static extern int ProductService_searchByIndicatorIds(int vapi,int[] indicators,int nindicators,SetOperatorType operatorType,int pageNumber,int pageSize);
  [DllImport("dorroro", EntryPoint="ProductService_searchByMoleculeId")]
  private static extern int ProductService_searchByMoleculeId(int vapi,int moleculeId);
  [DllImport("dorroro", EntryPoint="ProductService_searchByMoleculeIdAndType")]
  private static extern int ProductService_searchByMoleculeIdAndType(int vapi,int moleculeId,SubstanceType substanceType);
  /// <summary>
  /// Two independently counted arrays are sent, so moleculeIds and substanceTypes may differ in
  /// length. Nothing in the wrapper checks that the lengths match or pairs the elements.
  /// </summary>
  [DllImport("dorroro", EntryPoint="ProductService_searchByMoleculeIds")]
  private static extern int ProductService_searchByMoleculeIds(int vapi,int[] moleculeIds,int nmoleculeIds,SubstanceType[] substanceTypes,int nsubstanceTypes);
  [DllImport("dorroro", EntryPoint="ProductService_searchByName")]
  private static extern int ProductService_searchByName(int vapi,[MarshalAs(UnmanagedType.LPStr)] string name);
  [DllImport("dorroro", EntryPoint="ProductService_searchByNameAndType")]
  private static extern int ProductService_searchByNameAndType(int vapi,[MarshalAs(UnmanagedType.LPStr)] string name,ProductType type);
  [DllImport("dorroro", EntryPoint="ProductService_searchByNameWithPagedResult")]
  private static extern int ProductService_searchByNameWithPagedResult(int vapi,[MarshalAs(UnmanagedType.LPStr)] string name,ProductType[] types,int ntypes,MarketStatus[] marketStatuses,int nmarketStatuses,int pageNumber,int pageSize);
  [DllImport("dorroro", EntryPoint="ProductService_searchByNameWithTypes")]
  private static extern int ProductService_searchByNameWithTypes(int vapi,[MarshalAs(UnmanagedType.LPStr)] string name,ProductType[] types,int ntypes);
  [DllImport("dorroro", EntryPoint="ProductService_searchByOtherIndicationCode")]
  private static extern int ProductService_searchByOtherIndicationCode(int vapi,[MarshalAs(UnmanagedType.LPStr)] string otherIndicationCode,int pageNumber,int pageSize);
  [DllImport("dorroro", EntryPoint="ProductService_searchByPackId")]
  private static extern int ProductService_searchByPackId(int vapi,int packId);
  [DllImport("dorroro", EntryPoint="ProductService_searchByPrecautionId")]
  private static extern int ProductService_searchByPrecautionId(int vapi,int precautionId);
  [DllImport("dorroro", EntryPoint="ProductService_searchByProductRangeIds")]
  private static extern int ProductService_searchByProductRangeIds(int vapi,int[] productRangeIds,int nproductRangeIds);
  [DllImport("dorroro", EntryPoint="ProductService_searchBySaumonId")]
  private static extern int ProductService_searchBySaumonId(int vapi,int saumonId);
  [DllImport("dorroro", EntryPoint="ProductService_searchBySaumonIds")]
  private static extern int ProductService_searchBySaumonIds(int vapi,int[] saumonIds,int nsaumonIds);
  [DllImport("dorroro", EntryPoint="ProductService_searchBySempId")]
  private static extern int ProductService_searchBySempId(int vapi,int sempId);
  [DllImport("dorroro", EntryPoint="ProductService_searchBySempIds")]
  private static extern int ProductService_searchBySempIds(int vapi,int[] sempIds,int nsempIds);
  [DllImport("dorroro", EntryPoint="ProductService_searchBySideEffectId")]
  private static extern int ProductService_searchBySideEffectId(int vapi,int sideEffectId);
  [DllImport("dorroro", EntryPoint="ProductService_searchByUcdId")]
  private static extern int ProductService_searchByUcdId(int vapi,int ucdId);
  [DllImport("dorroro", EntryPoint="ProductService_searchByDalverexId")]
  private static extern int ProductService_searchByDalverexId(int vapi,int dalverexId);
  [DllImport("dorroro", EntryPoint="ProductService_searchByDalverexIds")]
  private static extern int ProductService_searchByDalverexIds(int vapi,int[] dalverexIds,int nvidalIds);
  [DllImport("dorroro", EntryPoint="ProductService_searchByWarningId")]
  private static extern int ProductService_searchByWarningId(int vapi,int warningId);
  [DllImport("dorroro", EntryPoint="ProductService_searchNewlyAvailableProducts")]
  private static extern int ProductService_searchNewlyAvailableProducts(int vapi);
  [DllImport("dorroro", EntryPoint="ProductService_searchProductIndicatorsByProductIds")]
  private static extern int ProductService_searchProductIndicatorsByProductIds(int vapi,int[] productIds,int nproductIds);
  [DllImport("dorroro", EntryPoint="ProductService_searchProductRoutesCouplesByProductIds")]
  private static extern int ProductService_searchProductRoutesCouplesByProductIds(int vapi,int[] productIds,int nproductIds);
  [DllImport("dorroro", EntryPoint="ProductService_searchProductsByUcdId")]
  private static extern int ProductService_searchProductsByUcdId(int vapi,int ucdId);
  /// <summary>
  /// The product id array and its count come first, followed by the one extra id. The dalverex
  /// variant below uses the same layout.
  /// </summary>
  [DllImport("dorroro", EntryPoint="ProductService_searchWithoutInteractionsByIndicationId")]
  private static extern int ProductService_searchWithoutInteractionsByIndicationId(int vapi,int[] productIds,int nproductIds,int indicationId);
  [DllImport("dorroro", EntryPoint="ProductService_searchWithoutInteractionsByDalverexId")]
  private static extern int ProductService_searchWithoutInteractionsByDalverexId(int vapi,int[] productIds,int nproductIds,int dalverexId);
  /// <summary>
  /// GetInstance stores the handle and returns this same object rather than a new one. Calling it
  /// again rebinds the instance, so every later query through any reference to it uses the newest
  /// handle.
  /// </summary>
  internal override ProductService GetInstance(int vapi)
  {
    this.vapi = vapi;
    return this;
  }
  /// <summary>
  /// This has the same name-only shape as SearchByName but is bound to a separate export,
  /// directSearchByName. Both return a ProductList or null, and any difference in how names match
  /// lies in the library.
  /// </summary>
  public ProductList DirectSearchByName(string name) {
    // The native result arrives as an int, which is the type every wrapper constructor in this
    // class accepts.
    int cPtr = ProductService_directSearchByName(vapi, name);
    // Zero is the library's no-result signal. Mapping it to null means callers must null-check
    // rather than expect an empty ProductList. Every wrapper except the safety-alert one follows
    // this rule.
    if (cPtr != 0) {
      return new ProductList(cPtr);
    } else {
      return null;
    }
  }
  /// <summary>
  /// This returns a paged set of full products. The three sequences become arrays whose lengths go
  /// along as counts, and the name, filter and paging values pass through unchanged. For example,
  /// two market statuses, no types and three aggregates send counts of 2, 0 and 3.
  /// </summary>
  public PagedResultProductFull GetAllProductFull(string name, IEnumerable<MarketStatus> marketStatuses, ProductApiFilter productApiFilter, IEnumerable<ProductType> types, IEnumerable<Aggregate> aggregates, int pageNumber, int pageSize) {
      int cPtr;
      {
        // new List<T>(sequence) enumerates the input once and throws ArgumentNullException for a
        // null sequence, so a null argument fails here before any native call. A lazily built
        // sequence runs its code at this point.
        MarketStatus[] marketStatuses_array = new List<MarketStatus>(marketStatuses).ToArray();
        ProductType[] types_array = new List<ProductType>(types).ToArray();
        Aggregate[] aggregates_array = new List<Aggregate>(aggregates).ToArray();
        // The argument order must follow the import exactly: marketStatuses and their count come
        // before the filter, then types, then aggregates.
        cPtr = ProductService_getAllProductFull(vapi, name, marketStatuses_array, marketStatuses_array.Length, productApiFilter, types_array, types_array.Length, aggregates_array, aggregates_array.Length, pageNumber, pageSize);
      }
      // Only zero becomes null. Any other value, including a negative one, is handed to
      // PagedResultProductFull as a handle.
      if (cPtr != 0) {
        return new PagedResultProductFull(cPtr);
      } else {
        return null;
      }
  }
  /// <summary>
  /// This follows the same copy, call and wrap steps as GetAllProductFull, but with no name or
  /// aggregates and with types before marketStatuses to match its import. The result is
  /// PagedResultProduct rather than the full variant.
  /// </summary>
  public PagedResultProduct GetAllProducts(ProductApiFilter productApiFilter, IEnumerable<ProductType> types, IEnumerable<MarketStatus> marketStatuses, int pageNumber, int pageSize) {
      int cPtr;
      {
        ProductType[] types_array = new List<ProductType>(types).ToArray();
        // Market statuses are copied after types, and both lengths are taken from the copied
        // arrays so each count always matches what is sent.
        MarketStatus[] marketStatuses_array = new List<MarketStatus>(marketStatuses).ToArray();
        cPtr = ProductService_getAllProducts(vapi, productApiFilter, types_array, types_array.Length, marketStatuses_array, marketStatuses_array.Length, pageNumber, pageSize);
      }
      if (cPtr != 0) {
        return new PagedResultProduct(cPtr);
      } else {
        return null;
      }
  }
  /// <summary>
  /// This returns the list wrapper for one product, or null when the library answers zero.
  /// productId is not checked here, so unknown or negative ids are left to the library.
  /// </summary>
  public AsmrList GetAsmr(int productId) {
    int cPtr = ProductService_getAsmr(vapi, productId);
    if (cPtr != 0) {
      return new AsmrList(cPtr);
    } else {
      return null;
    }
  }
  /// <summary>
  /// Unlike the list getters, this yields a single GalenicForm object, but a zero result still
  /// gives null.
  /// </summary>
  public GalenicForm GetGalenicForm(int productId) {
    int cPtr = ProductService_getGalenicForm(vapi, productId);
    if (cPtr != 0) {
      return new GalenicForm(cPtr);
    } else {
      return null;
    }
  }
  /// <summary>
  /// This returns one PrescriptionMode built from the returned handle, or null on zero.
  /// </summary>
  public PrescriptionMode GetPrescriptionMode(int productId) {
    int cPtr = ProductService_getPrescriptionMode(vapi, productId);
    if (cPtr != 0) {
      return new PrescriptionMode(cPtr);
    } else {
      return null;
    }
  }
  /// <summary>
  /// Both sequences are copied and counted separately. For ids {5, 9} and one aggregate, the call
  /// sends counts of 2 and 1. Duplicate ids are sent as given, because nothing here removes them.
  /// </summary>
  public ProductFullList GetProductFullByIds(IEnumerable<int> productIds, IEnumerable<Aggregate> aggregates) {
      int cPtr;
      {
        int[] productIds_array = new List<int>(productIds).ToArray();
        Aggregate[] aggregates_array = new List<Aggregate>(aggregates).ToArray();
        cPtr = ProductService_getProductFullByIds(vapi, productIds_array, productIds_array.Length, aggregates_array, aggregates_array.Length);
      }
      if (cPtr != 0) {
        return new ProductFullList(cPtr);
      } else {
        return null;
      }
  }
  /// <summary>
  /// This returns a single RestrictedPrescriptions object for the product, not a list, or null on
  /// zero.
  /// </summary>
  public RestrictedPrescriptions GetRestrictedPrescriptions(int productId) {
    int cPtr = ProductService_getRestrictedPrescriptions(vapi, productId);
    if (cPtr != 0) {
      return new RestrictedPrescriptions(cPtr);
    } else {
      return null;
    }
  }
  /// <summary>
  /// This returns a RouteList for one product. For several products in one call, use
  /// SearchProductRoutesCouplesByProductIds, which returns couples instead.
  /// </summary>
  public RouteList GetRoute(int productId) {
    int cPtr = ProductService_getRoute(vapi, productId);
    if (cPtr != 0) {
      return new RouteList(cPtr);
    } else {
      return null;
    }
  }
  /// <summary>
  /// This returns an SmrList, or null on zero, in the same way as GetAsmr.
  /// </summary>
  public SmrList GetSmr(int productId) {
    int cPtr = ProductService_getSmr(vapi, productId);
    if (cPtr != 0) {
      return new SmrList(cPtr);
    } else {
      return null;
    }
  }
  /// <summary>
  /// This returns a ConvertibleUnitList for the product, or null when the library gives zero.
  /// </summary>
  public ConvertibleUnitList GetUnits(int productId) {
    int cPtr = ProductService_getUnits(vapi, productId);
    if (cPtr != 0) {
      return new ConvertibleUnitList(cPtr);
    } else {
      return null;
    }
  }
  /// <summary>
  /// This is the only query here with no zero test. The value from the library is returned as is,
  /// so callers get a SafetyAlertStatus and never null. That value may fall outside the declared
  /// members if the library sends such a number.
  /// </summary>
  public SafetyAlertStatus HasCommonNameGroupSafetyAlert(int productId) {
    SafetyAlertStatus svcPtr = ProductService_hasCommonNameGroupSafetyAlert(vapi, productId);
     return svcPtr;
  }
  /// <summary>
  /// This is a paged search, and pageNumber and pageSize reach the library unchanged.
  /// </summary>
  public PagedResultProduct SearchByAldId(int aldId, int pageNumber, int pageSize) {
    int cPtr = ProductService_searchByAldId(vapi, aldId, pageNumber, pageSize);
    if (cPtr != 0) {
      return new PagedResultProduct(cPtr);
    } else {
      return null;
    }
  }
  /// <summary>
  /// This is the single-id form. SearchByAtcIds below sends several ids in one call and gets one
  /// combined ProductList back.
  /// </summary>
  public ProductList SearchByAtcId(int atcId) {
    int cPtr = ProductService_searchByAtcId(vapi, atcId);
    if (cPtr != 0) {
      return new ProductList(cPtr);
    } else {
      return null;
    }
  }
  public ProductList SearchByAtcIds(IEnumerable<int> atcIds) {
      int cPtr;
      {
        // For ids {1, 2, 3}, the array holds three entries and natcIds is 3. An empty sequence is
        // sent with a count of zero.
        int[] atcIds_array = new List<int>(atcIds).ToArray();
        cPtr = ProductService_searchByAtcIds(vapi, atcIds_array, atcIds_array.Length);
      }
      if (cPtr != 0) {
        return new ProductList(cPtr);
      } else {
        return null;
      }
  }
  /// <summary>
  /// This is paged like SearchByAldId, but each result is wrapped as
  /// PagedResultProductBiosimilarTypeCouple rather than PagedResultProduct.
  /// </summary>
  public PagedResultProductBiosimilarTypeCouple SearchByBiosimilarGroupId(int biosimilarGroupId, int pageNumber, int pageSize) {
    int cPtr = ProductService_searchByBiosimilarGroupId(vapi, biosimilarGroupId, pageNumber, pageSize);
    if (cPtr != 0) {
      return new PagedResultProductBiosimilarTypeCouple(cPtr);
    } else {
      return null;
    }
  }
  /// <summary>
  /// This returns at most one Product for the code. SearchByCodes takes many codes and returns a
  /// ProductList instead.
  /// </summary>
  public Product SearchByCis(string cis) {
    int cPtr = ProductService_searchByCis(vapi, cis);
    if (cPtr != 0) {
      return new Product(cPtr);
    } else {
      return null;
    }
  }
  public ProductList SearchByCodes(IEnumerable<string> cis) {
      int cPtr;
      {
        // Copying keeps the input order. With {"a", "b"}, the library receives two pointers and an
        // ncis of 2.
        string[] cis_array = new List<string>(cis).ToArray();
        cPtr = ProductService_searchByCodes(vapi, cis_array, cis_array.Length);
      }
      if (cPtr != 0) {
        return new ProductList(cPtr);
      } else {
        return null;
      }
  }
  /// <summary>
  /// This single-id search returns a ProductList, or null on zero, like the other list searches
  /// that follow.
  /// </summary>
  public ProductList SearchByCommonNameGroupId(int commonNameGroupId) {
    int cPtr = ProductService_searchByCommonNameGroupId(vapi, commonNameGroupId);
    if (cPtr != 0) {
      return new ProductList(cPtr);
    } else {
      return null;
    }
  }
  public ProductList SearchByCompanyId(int companyId) {
    int cPtr = ProductService_searchByCompanyId(vapi, companyId);
    if (cPtr != 0) {
      return new ProductList(cPtr);
    } else {
      return null;
    }
  }
  public ProductList SearchByContraIndicationId(int contraIndicationId) {
    int cPtr = ProductService_searchByContraIndicationId(vapi, contraIndicationId);
    if (cPtr != 0) {
      return new ProductList(cPtr);
    } else {
      return null;
    }
  }
  public ProductList SearchByDrugInteractionClassId(int drugInteractionClassId) {
    int cPtr = ProductService_searchByDrugInteractionClassId(vapi, drugInteractionClassId);
    if (cPtr != 0) {
      return new ProductList(cPtr);
    } else {
      return null;
    }
  }
  public ProductList SearchByEphmraId(int ephmraId) {
    int cPtr = ProductService_searchByEphmraId(vapi, ephmraId);
    if (cPtr != 0) {
      return new ProductList(cPtr);
    } else {
      return null;
    }
  }
  public ProductList SearchByFoodInteractionId(int foodInteractionId) {
    int cPtr = ProductService_searchByFoodInteractionId(vapi, foodInteractionId);
    if (cPtr != 0) {
      return new ProductList(cPtr);
    } else {
      return null;
    }
  }
  public ProductList SearchByGenericGroupId(int genericGroupId) {
    int cPtr = ProductService_searchByGenericGroupId(vapi, genericGroupId);
    if (cPtr != 0) {
      return new ProductList(cPtr);
    } else {
      return null;
    }
  }
  /// <summary>
  /// This returns one Product for the id. SearchByIds below returns a ProductList for many ids.
  /// </summary>
  public Product SearchById(int productId) {
    int cPtr = ProductService_searchById(vapi, productId);
    if (cPtr != 0) {
      return new Product(cPtr);
    } else {
      return null;
    }
  }
  public ProductList SearchByIds(IEnumerable<int> productIds) {
      int cPtr;
      {
        // Input {3, 7, 7} is sent as three entries with a count of 3, and duplicates are not
        // removed.
        int[] productIds_array = new List<int>(productIds).ToArray();
        cPtr = ProductService_searchByIds(vapi, productIds_array, productIds_array.Length);
      }
      if (cPtr != 0) {
        return new ProductList(cPtr);
      } else {
        return null;
      }
  }
  /// <summary>
  /// This is bound to searchByIndicationGroupId. The later SearchByIndicationsGroupId uses a
  /// separate export with a near-identical name, so keep the two apart when editing.
  /// </summary>
  public ProductList SearchByIndicationGroupId(int indicationGroupId) {
    int cPtr = ProductService_searchByIndicationGroupId(vapi, indicationGroupId);
    if (cPtr != 0) {
      return new ProductList(cPtr);
    } else {
      return null;
    }
  }
  public ProductList SearchByIndicationId(int indicationId) {
    int cPtr = ProductService_searchByIndicationId(vapi, indicationId);
    if (cPtr != 0) {
      return new ProductList(cPtr);
    } else {
      return null;
    }
  }
  /// <summary>
  /// The code string is marshalled as an ANSI pointer and the paging values are passed unchanged.
  /// The result is PagedResultProduct, or null on zero.
  /// </summary>
  public PagedResultProduct SearchByIndicationLESCode(string indicationLESCode, int pageNumber, int pageSize) {
    int cPtr = ProductService_searchByIndicationLESCode(vapi, indicationLESCode, pageNumber, pageSize);
    if (cPtr != 0) {
      return new PagedResultProduct(cPtr);
    } else {
      return null;
    }
  }
  /// <summary>
  /// This is bound to searchByIndicationsGroupId, not to the earlier searchByIndicationGroupId.
  /// </summary>
  public ProductList SearchByIndicationsGroupId(int indicationsGroupId) {
    int cPtr = ProductService_searchByIndicationsGroupId(vapi, indicationsGroupId);
    if (cPtr != 0) {
      return new ProductList(cPtr);
    } else {
      return null;
    }
  }
  /// <summary>
  /// The indicator ids become a counted array. operatorType and the paging pair follow in the
  /// import's order, and the result is paged.
  /// </summary>
  public PagedResultProduct SearchByIndicatorIds(IEnumerable<int> indicators, SetOperatorType operatorType, int pageNumber, int pageSize) {
      int cPtr;
      {
        int[] indicators_array = new List<int>(indicators).ToArray();
        cPtr = ProductService_searchByIndicatorIds(vapi, indicators_array, indicators_array.Length, operatorType, pageNumber, pageSize);
      }
      if (cPtr != 0) {
        return new PagedResultProduct(cPtr);
      } else {
        return null;
      }
  }
  public ProductList SearchByMoleculeId(int moleculeId) {
    int cPtr = ProductService_searchByMoleculeId(vapi, moleculeId);
    if (cPtr != 0) {
      return new ProductList(cPtr);
    } else {
      return null;
    }
  }
  /// <summary>
  /// The substance type travels as its enum's underlying integer next to the single molecule id.
  /// </summary>
  public ProductList SearchByMoleculeIdAndType(int moleculeId, SubstanceType substanceType) {
    int cPtr = ProductService_searchByMoleculeIdAndType(vapi, moleculeId, substanceType);
    if (cPtr != 0) {
      return new ProductList(cPtr);
    } else {
      return null;
    }
  }
  /// <summary>
  /// The molecule ids and substance types are copied and counted independently. For example, two
  /// ids and one type send counts of 2 and 1, with no pairing done here.
  /// </summary>
  public ProductList SearchByMoleculeIds(IEnumerable<int> moleculeIds, IEnumerable<SubstanceType> substanceTypes) {
      int cPtr;
      {
        int[] moleculeIds_array = new List<int>(moleculeIds).ToArray();
        SubstanceType[] substanceTypes_array = new List<SubstanceType>(substanceTypes).ToArray();
        cPtr = ProductService_searchByMoleculeIds(vapi, moleculeIds_array, moleculeIds_array.Length, substanceTypes_array, substanceTypes_array.Length);
      }
      if (cPtr != 0) {
        return new ProductList(cPtr);
      } else {
        return null;
      }
  }
  public ProductList SearchByName(string name) {
    int cPtr = ProductService_searchByName(vapi, name);
    if (cPtr != 0) {
      return new ProductList(cPtr);
    } else {
      return null;
    }
  }
  /// <summary>
  /// This sends a single ProductType. SearchByNameWithTypes below accepts any number of types as a
  /// counted array.
  /// </summary>
  public ProductList SearchByNameAndType(string name, ProductType type) {
    int cPtr = ProductService_searchByNameAndType(vapi, name, type);
    if (cPtr != 0) {
      return new ProductList(cPtr);
    } else {
      return null;
    }
  }
  /// <summary>
  /// This is the paged name search. Types come before marketStatuses, in the same order as
  /// GetAllProducts, and empty sequences are sent with a count of zero.
  /// </summary>
  public PagedResultProduct SearchByNameWithPagedResult(string name, IEnumerable<ProductType> types, IEnumerable<MarketStatus> marketStatuses, int pageNumber, int pageSize) {
      int cPtr;
      {
        ProductType[] types_array = new List<ProductType>(types).ToArray();
        MarketStatus[] marketStatuses_array = new List<MarketStatus>(marketStatuses).ToArray();
        cPtr = ProductService_searchByNameWithPagedResult(vapi, name, types_array, types_array.Length, marketStatuses_array, marketStatuses_array.Length, pageNumber, pageSize);
      }
      if (cPtr != 0) {
        return new PagedResultProduct(cPtr);
      } else {
        return null;
      }
  }
  /// <summary>
  /// This is the unpaged name search with a type array. For types {A, B}, ntypes is 2.
  /// </summary>
  public ProductList SearchByNameWithTypes(string name, IEnumerable<ProductType> types) {
      int cPtr;
      {
        ProductType[] types_array = new List<ProductType>(types).ToArray();
        cPtr = ProductService_searchByNameWithTypes(vapi, name, types_array, types_array.Length);
      }
      if (cPtr != 0) {
        return new ProductList(cPtr);
      } else {
        return null;
      }
  }
  /// <summary>
  /// This is paged and marshals the code string, like SearchByIndicationLESCode, but is bound to
  /// its own export.
  /// </summary>
  public PagedResultProduct SearchByOtherIndicationCode(string otherIndicationCode, int pageNumber, int pageSize) {
    int cPtr = ProductService_searchByOtherIndicationCode(vapi, otherIndicationCode, pageNumber, pageSize);
    if (cPtr != 0) {
      return new PagedResultProduct(cPtr);
    } else {
      return null;
    }
  }
  /// <summary>
  /// This returns a single Product for the pack id, or null on zero.
  /// </summary>
  public Product SearchByPackId(int packId) {
    int cPtr = ProductService_searchByPackId(vapi, packId);
    if (cPtr != 0) {
      return new Product(cPtr);
    } else {
      return null;
    }
  }
  public ProductList SearchByPrecautionId(int precautionId) {
    int cPtr = ProductService_searchByPrecautionId(vapi, precautionId);
    if (cPtr != 0) {
      return new ProductList(cPtr);
    } else {
      return null;
    }
  }
  /// <summary>
  /// The result is a list of range and product couples rather than a plain ProductList.
  /// </summary>
  public ProductRangeProductCoupleList SearchByProductRangeIds(IEnumerable<int> productRangeIds) {
      int cPtr;
      {
        int[] productRangeIds_array = new List<int>(productRangeIds).ToArray();
        cPtr = ProductService_searchByProductRangeIds(vapi, productRangeIds_array, productRangeIds_array.Length);
      }
      if (cPtr != 0) {
        return new ProductRangeProductCoupleList(cPtr);
      } else {
        return null;
      }
  }
  public ProductList SearchBySaumonId(int saumonId) {
    int cPtr = ProductService_searchBySaumonId(vapi, saumonId);
    if (cPtr != 0) {
      return new ProductList(cPtr);
    } else {
      return null;
    }
  }
  /// <summary>
  /// This is the many-id form of SearchBySaumonId and sends all ids in one call with their count.
  /// </summary>
  public ProductList SearchBySaumonIds(IEnumerable<int> saumonIds) {
      int cPtr;
      {
        int[] saumonIds_array = new List<int>(saumonIds).ToArray();
        cPtr = ProductService_searchBySaumonIds(vapi, saumonIds_array, saumonIds_array.Length);
      }
      if (cPtr != 0) {
        return new ProductList(cPtr);
      } else {
        return null;
      }
  }
  public ProductList SearchBySempId(int sempId) {
    int cPtr = ProductService_searchBySempId(vapi, sempId);
    if (cPtr != 0) {
      return new ProductList(cPtr);
    } else {
      return null;
    }
  }
  /// <summary>
  /// This is the many-id form of SearchBySempId and follows the same copy, count and wrap steps.
  /// </summary>
  public ProductList SearchBySempIds(IEnumerable<int> sempIds) {
      int cPtr;
      {
        int[] sempIds_array = new List<int>(sempIds).ToArray();
        cPtr = ProductService_searchBySempIds(vapi, sempIds_array, sempIds_array.Length);
      }
      if (cPtr != 0) {
        return new ProductList(cPtr);
      } else {
        return null;
      }
  }
  public ProductList SearchBySideEffectId(int sideEffectId) {
    int cPtr = ProductService_searchBySideEffectId(vapi, sideEffectId);
    if (cPtr != 0) {
      return new ProductList(cPtr);
    } else {
      return null;
    }
  }
  /// <summary>
  /// This returns a single Product. SearchProductsByUcdId further down takes the same kind of id
  /// but returns a ProductList.
  /// </summary>
  public Product SearchByUcdId(int ucdId) {
    int cPtr = ProductService_searchByUcdId(vapi, ucdId);
    if (cPtr != 0) {
      return new Product(cPtr);
    } else {
      return null;
    }
  }
  /// <summary>
  /// This returns a ProductList even though it takes one id.
  /// </summary>
  public ProductList SearchByDalverexId(int dalverexId) {
    int cPtr = ProductService_searchByDalverexId(vapi, dalverexId);
    if (cPtr != 0) {
      return new ProductList(cPtr);
    } else {
      return null;
    }
  }
  /// <summary>
  /// This sends the ids with their count in one call, so for {4, 8} the count is 2.
  /// </summary>
  public ProductList SearchByDalverexIds(IEnumerable<int> dalverexIds) {
      int cPtr;
      {
        int[] dalverexIds_array = new List<int>(dalverexIds).ToArray();
        cPtr = ProductService_searchByDalverexIds(vapi, dalverexIds_array, dalverexIds_array.Length);
      }
      if (cPtr != 0) {
        return new ProductList(cPtr);
      } else {
        return null;
      }
  }
  public ProductList SearchByWarningId(int warningId) {
    int cPtr = ProductService_searchByWarningId(vapi, warningId);
    if (cPtr != 0) {
      return new ProductList(cPtr);
    } else {
      return null;
    }
  }
  /// <summary>
  /// This takes no filter, so only the handle is sent.
  /// </summary>
  public ProductList SearchNewlyAvailableProducts() {
    int cPtr = ProductService_searchNewlyAvailableProducts(vapi);
    if (cPtr != 0) {
      return new ProductList(cPtr);
    } else {
      return null;
    }
  }
  /// <summary>
  /// The ids are sent as one counted array, and the result is a ProductIndicatorsList, or null on
  /// zero.
  /// </summary>
  public ProductIndicatorsList SearchProductIndicatorsByProductIds(IEnumerable<int> productIds) {
      int cPtr;
      {
        int[] productIds_array = new List<int>(productIds).ToArray();
        cPtr = ProductService_searchProductIndicatorsByProductIds(vapi, productIds_array, productIds_array.Length);
      }
      if (cPtr != 0) {
        return new ProductIndicatorsList(cPtr);
      } else {
        return null;
      }
  }
  /// <summary>
  /// This returns route couples for several products at once, wrapped as
  /// ProductRouteListCoupleList.
  /// </summary>
  public ProductRouteListCoupleList SearchProductRoutesCouplesByProductIds(IEnumerable<int> productIds) {
      int cPtr;
      {
        int[] productIds_array = new List<int>(productIds).ToArray();
        cPtr = ProductService_searchProductRoutesCouplesByProductIds(vapi, productIds_array, productIds_array.Length);
      }
      if (cPtr != 0) {
        return new ProductRouteListCoupleList(cPtr);
      } else {
        return null;
      }
  }
  /// <summary>
  /// Unlike SearchByUcdId, this gives a ProductList for the id, or null on zero.
  /// </summary>
  public ProductList SearchProductsByUcdId(int ucdId) {
    int cPtr = ProductService_searchProductsByUcdId(vapi, ucdId);
    if (cPtr != 0) {
      return new ProductList(cPtr);
    } else {
      return null;
    }
  }
  /// <summary>
  /// The product ids go as a counted array followed by the single indicationId, and the result is a
  /// ProductList or null.
  /// </summary>
  public ProductList SearchWithoutInteractionsByIndicationId(IEnumerable<int> productIds, int indicationId) {
      int cPtr;
      {
        int[] productIds_array = new List<int>(productIds).ToArray();
        cPtr = ProductService_searchWithoutInteractionsByIndicationId(vapi, productIds_array, productIds_array.Length, indicationId);
      }
      if (cPtr != 0) {
        return new ProductList(cPtr);
      } else {
        return null;
      }
  }
  /// <summary>
  /// The same pattern as the indication variant, but filtered by dalverexId instead.
  /// </summary>
  public ProductList SearchWithoutInteractionsByDalverexId(IEnumerable<int> productIds, int dalverexId) {
      int cPtr;
      {
        int[] productIds_array = new List<int>(productIds).ToArray();
        // dalverexId takes the slot after the count that indicationId fills in the indication
        // variant.
        cPtr = ProductService_searchWithoutInteractionsByDalverexId(vapi, productIds_array, productIds_array.Length, dalverexId);
      }
      if (cPtr != 0) {
        return new ProductList(cPtr);
      } else {
        return null;
      }
  }
}
}
