using System;
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Services 
{

    /// <summary>
    /// <p>Ce service permet d'accéder à l'arborescence du Sommaire Normé des Produits.</p>
    /// <ul>
    /// 	<li>
    /// 		<a href="#getChildren(int)">getChildren()</a>
    /// 	</li>
    /// 	<li>
    /// 		<a href="#getParent(int)">getParent()</a>
    /// 	</li>
    /// 	<p>
    /// 		Conseil : Pour ne pas appeler ce service plus d'une fois, vous avez
    /// 		intérêt à utiliser le design pattern singleton.
    /// 	</p>
    /// </ul>
    /// </summary>
    public class SaumonService : AbstractDalverexService<SaumonService>
    {
        /// <summary>
        /// Native session handle set by GetInstance and passed to every call in this service.
        /// </summary>
        private int vapi;

        [DllImport("dorroro.dll")]
        private static extern int SaumonService_getChildren(int vapi, int saumonId);

        [DllImport("dorroro.dll")]
        private static extern int SaumonService_getParent(int vapi, int saumonId);

        [DllImport("dorroro.dll")]
        private static extern int SaumonService_getRootNode(int vapi);

        [DllImport("dorroro.dll")]
        private static extern int SaumonService_searchById(int vapi, int saumonId);

        /// <summary>
        /// The name is marshalled as an ANSI null-terminated string, so characters outside the ANSI
        /// code page may not round-trip.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int SaumonService_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)] String name);

        [DllImport("dorroro.dll")]
        private static extern int SaumonService_searchByProductId(int vapi, int productId);

        /// <summary>
        /// Rebinds this same instance to the given handle and returns it, rather than creating a
        /// new service.
        /// </summary>
        internal override SaumonService GetInstance(int vapi)
        {
            this.vapi = vapi;

            return this;
        }

        /// <summary>
        ///  <p>Retourne un ensemble des enfants de chaque élément du Sommaire Normé des Produits (Saumon).</p>
        /// <p>
        ///     Technique :
        /// 	<code>GET /saumons?saumon_id=28</code>
        /// </p>
        /// </summary>
        /// <param name="saumonId">Entier décrivant le paramètre <b>saumon_id</b> passé en paramètre HTTP: identifiant unique d'un Saumon (équivalent des codes ATC)</param>
        /// <returns>
        /// <ul>
        ///     <li>Une liste des Saumons fils</li>
        ///     <li>NULL si id invalide</li>
        /// </ul>
        /// </returns>
        public SaumonList GetChildren(int saumonId)
        {
            // Zero means there are no children or the id is invalid, and it maps to null rather
            // than to an empty list.
            int pointer = SaumonService_getChildren(vapi, saumonId);

            if (pointer != 0)
            {
                return new SaumonList(pointer);
            }

            return null;
        }

        /// <summary>
        ///  <p>Retourne un Saumon parent de l'élément donné en paramètre.</p>
        /// <p>
        ///     Technique :
        /// 	<code>GET /saumons/parent?saumon_id=28</code>
        /// </p>
        /// </summary>
        /// <param name="saumonId">Entier décrivant le paramètre <b>saumon_id</b> passé en paramètre HTTP: identifiant unique d'un Saumon (équivalent des codes ATC)</param>
        /// <returns>
        /// <ul>
        ///     <li>Un Saumon parent</li>
        ///     <li>NULL si id invalide</li>
        /// </ul>
        /// </returns>
        public Saumon GetParent(int saumonId)
        {
            // Zero means there is no parent or the id is invalid.
            int pointer = SaumonService_getParent(vapi, saumonId);

            if (pointer != 0)
            {
                return new Saumon(pointer);
            }

            return null;
        }

        /// <summary>
        ///  <p>Retourne le Saumon racine</p>
        /// <p>
        ///     Technique :
        /// 	<code>GET /saumons/root</code>
        /// </p>
        /// </summary>
        /// <returns>
        /// <ul>
        ///     <li>Un saumon qui a le code racine</li>
        /// </ul>
        /// </returns>
        public Saumon GetRootNode()
        {
            // Zero from the native side yields null.
            int pointer = SaumonService_getRootNode(vapi);

            if (pointer != 0)
            {
                return new Saumon(pointer);
            }

            return null;
        }

        /// <summary>
        ///  <p>
        ///     pour rechercher un Saumon unique à partir de son Identifiant
        /// </p>
        /// <p>
        ///     Technique :
        /// 	<code>GET /saumons/1</code>
        /// </p>
        /// </summary>          
        /// <param name="saumonId">Identifiant du sommaire normé des produits.</param>
        /// <returns>
        /// <ul>
        /// 	<li>Un seul sommaire normé des produits si l'identifiant de celui-ci existe</li>
        /// 	<li>NULL si id invalide</li>
        /// </ul>
        /// </returns>
        public Saumon SearchById(int saumonId)
        {
            // Only a non-zero handle is wrapped; anything else returns null.
            int pointer = SaumonService_searchById(vapi, saumonId);

            if (pointer != 0)
            {
                return new Saumon(pointer);
            }

            return null;
        }

        /// <summary>
        ///  <p>
        /// 	pour rechercher un ou plusieurs Saumons à partir de son Nom
        /// </p>
        /// <p>
        /// 	Technique :
        /// 	<code>GET /saumons?name=A10BX02</code>
        /// </p>
        /// </summary>
        /// <param name="name">Nom du Saumon</param>
        /// <returns>
        /// <ul>
        /// <li>Un ou plusieurs Saumons si le paramètre <b>name</b> spécifié correspond à un ou plusieurs saumons</li>
        /// <li>NULL si problème sur le paramètre</li>
        /// </ul>
        /// </returns>
        public SaumonList SearchByName(String name)
        {
            // A null name is passed to the native side as a null pointer.
            int pointer = SaumonService_searchByName(vapi, name);

            if (pointer != 0)
            {
                return new SaumonList(pointer);
            }

            return null;
        }

        /// <summary>
        ///  <p>
        /// 	pour retourner tous les Saumons attribués à un produit.
        /// </p>
        /// <p>
        /// 	Technique :
        /// 	<code>GET /saumons/bypnd?product_id=42</code>
        /// </p>
        /// </summary>
        /// <param name="productId">Identifiant unique du produit.</param>
        /// <returns>
        /// <ul>
        /// <li>Une Liste de Saumons si l'identifiant de produit correspond à un produit</li>
        /// <li>NULL si problème sur le paramètre</li>
        /// </ul>
        /// </returns>
        public SaumonList SearchByProductId(int productId)
        {
            // Zero maps to null; otherwise the caller owns the returned list and should dispose
            // it.
            int pointer = SaumonService_searchByProductId(vapi, productId);

            if (pointer != 0)
            {
                return new SaumonList(pointer);
            }

            return null;
        }

    }
}
