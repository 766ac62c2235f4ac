/*
 * Links a native product to allergy and molecule data, exposing each linked object as a new
 * managed wrapper built from a handle fetched through dorroro.dll on every read. Three properties
 * return Allergy objects from three separate native getters, and one each returns a Molecule and a
 * Product. Any of these comes back null when the native side returns a zero handle. Id is the only
 * plain value. Dispose releases the native object and zeroes the handle, so the finalizer, which
 * releases only nonzero handles, does nothing afterwards.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductAllergyCouple : DalverexBean
    {
        [DllImport("dorroro.dll")]
		internal static extern int ProductAllergyCouple_getAllergy(int instance);

        [DllImport("dorroro.dll")]
		internal static extern int ProductAllergyCouple_getAllergyLinked(int instance);

        [DllImport("dorroro.dll")]
		internal static extern int ProductAllergyCouple_getAllergyPatient(int instance);

        [DllImport("dorroro.dll")]
		internal static extern int ProductAllergyCouple_getId(int instance);

        [DllImport("dorroro.dll")]
		internal static extern int ProductAllergyCouple_getMolecule(int instance);

        [DllImport("dorroro.dll")]
		internal static extern int ProductAllergyCouple_getProduct(int instance);

        [DllImport("dorroro.dll")]
		internal static extern void ProductAllergyCouple_release(int list);

        internal ProductAllergyCouple(int pointer) : base(pointer)
        {

        }

        ~ProductAllergyCouple()
        {
            if (_pointer != 0)
            {
                ProductAllergyCouple_release(_pointer);
            }
        }

        public void Dispose()
        {
            ProductAllergyCouple_release(_pointer);
            _pointer = 0;
        }

        /// <summary>
        /// A zero handle means no linked allergy and gives null. Any other value yields a fresh
        /// Allergy wrapper on each read, so repeated reads return distinct objects.
        /// </summary>
        public Allergy Allergy
        {
            get
            {
                int value = ProductAllergyCouple_getAllergy(_pointer);
                if(value != 0)
                {
                    return new Allergy(value);
                }
                return null;
            }
        }

        public Allergy AllergyLinked
        {
            get
            {
                int value = ProductAllergyCouple_getAllergyLinked(_pointer);
                if(value != 0)
                {
                    return new Allergy(value);
                }
                return null;
            }
        }

        public Allergy AllergyPatient
        {
            get
            {
                int value = ProductAllergyCouple_getAllergyPatient(_pointer);
                if(value != 0)
                {
                    return new Allergy(value);
                }
                return null;
            }
        }

        public int Id
        {
            get
            {
                return ProductAllergyCouple_getId(_pointer);
            }
        }

        /// <summary>
        /// Uses the same zero-to-null mapping as the allergy properties, producing a Molecule
        /// wrapper.
        /// </summary>
        public Molecule Molecule
        {
            get
            {
                int value = ProductAllergyCouple_getMolecule(_pointer);
                if(value != 0)
                {
                    return new Molecule(value);
                }
                return null;
            }
        }

        /// <summary>
        /// Null when the native side reports no product with a zero handle.
        /// </summary>
        public Product Product
        {
            get
            {
                int value = ProductAllergyCouple_getProduct(_pointer);
                if(value != 0)
                {
                    return new Product(value);
                }
                return null;
            }
        }
    }
}
