using System;
using System.Collections.Generic;
using System.Text;
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo
{
	/// <summary>
	///	Interface objet d'une gamme produit
	/// </summary>
	public class ProductLine : IDisposable
	{
		/// <summary>
		/// Cache of initialised product lines shared by the whole process, one per ProductLineID;
		/// GetProduct and Dispose lock on it.
		/// </summary>
		private static IDictionary<ProductLineID, ProductLine> products = new Dictionary<ProductLineID, ProductLine>();
		private int hdorroro;
		private ProductLineID pid;
		/// <summary>
		/// Native API instance from DorroRo_init*; zero means not initialised, and GetService hands
		/// this value to the services.
		/// </summary>
		private int vapi;
		
		#region Methodes d'interface

        /// <summary>
        /// Construit la gamme de produits.
        /// </summary>
        /// <param name="pid">Gamme de produits dalverex</param>
        private ProductLine(ProductLineID pid)
        {
            this.pid = pid;
            // Both handles start at zero so that the finalizer releases only what GetProduct has
            // really filled in.
            hdorroro = 0;
            vapi = 0;
        }
		
        /// <summary>
        /// Retourne la version de l'API
        /// </summary>
        /// <value>version de l'API</value>
        public string Version
        {
            get
            {
                // The native call writes at most 256 characters; the same value is passed as
                // maxsize so that it matches the buffer capacity.
                StringBuilder mystr = new StringBuilder(256);
                DorroRo_getVersion(mystr, 256);
                return mystr.ToString();
            }
        }

        /// <summary>
        /// Fonction qui recupère le nom de la gamme de produits dalverex.
        /// </summary>
        /// <param name="pid">Gamme de produits dalverex</param>
        /// <returns>Nom de la gamme de produits dalverex</returns>
        public static string GetName(ProductLineID pid)
        {
            StringBuilder name = new StringBuilder(1024);
            // A non-zero result means failure, and the method then returns null instead of a
            // partly filled name.
            int res = DalverexHelper_getDalverexProductName(pid, name, 1024);
            if (res != 0)
                return null;
            return name.ToString();
        }

        /// <summary>
        /// Retourne le nom de la gamme de produits
        /// </summary>
        public string Name
        {
            get
            {
                return GetName(pid);
            }
        }

        /// <summary>
        /// Méthode destructrice d'objet metier
        /// </summary>
        ~ProductLine()
        {
            // The API instance is released before the library is freed, because DorroRo_release
            // lives in the loaded library.
            if (vapi != 0)
                DorroRo_release(vapi);
            if (hdorroro != 0)
                Native.FreeLibrary(hdorroro);
        }

        /// <summary>
        ///  Méthode qui libère les ressources de la classe.
        /// </summary>
        public void Dispose()
        {
            // This only removes the line from the cache; the native instance and library are freed
            // by the finalizer once nothing else references the object.
            lock (products)
            {
                products.Remove(pid);
            }
        }

        /// <summary>
        /// Fonction qui recupère les gammes de produits 
        /// qui sont installées sur la machine de l'internaute.
        /// </summary>
        /// <returns>Gammes de produit installées sur la machine.</returns>
        public static IEnumerable<ProductLineID> GetInstalledProducts()
        {
            ProductLines products = new ProductLines();
            // On failure the result is an empty array, never null.
            int res = DalverexHelper_getInstalledProducts(ref products);
            if (res != 0)
                return new ProductLineID[0];
            // Only the first products.count entries of the native structure are copied.
            var l = new ProductLineID[products.count];
            for (int i = 0; i < products.count; i++)
                l[i] = products.productID[i];
            return l;
        }

        /// <summary>
        /// Méthode qui recupère la gamme API.
        /// </summary>
        /// <param name="productId">type de gamme.</param>
        /// <returns>Gamme de produit.</returns>
        public static ProductLine GetProduct(ProductLineID productId)
        {
            return GetProduct(productId, null);
        }

        /// <summary>
        /// Methode qui recupere la gamme API.
        /// </summary>
        /// <param name="productId">produit cible.</param>
        /// <param name="vmoptions">options VM installées.</param>
        /// <returns>gamme API</returns>
        public static ProductLine GetProduct(ProductLineID productId, IEnumerable<string> vmoptions)
        {
            String[] argv = null;
            int argc = 0;

             
            // The lock makes sure only one thread loads and initialises a given product line, and
            // that the cached instance is read before Dispose can remove it.
            lock (products)
            {
                if (!products.ContainsKey(productId))
                {
                    // récupération du path du produit
                    var dorroroPath = new StringBuilder(256);
                    int dorroroVapi = 0;
                    // The library path comes from the helper; a buffer of 256 characters limits
                    // the path length.
                    if (DalverexHelper_getDorroRoPath(productId, dorroroPath, 256) != 0)
                        return null;

                    // chargement de la dll
                    int dorroroHandle;
                    try
                    {
                        // The library is loaded by its full path before the init call, so the
                        // dorroro.dll imports that follow resolve to the library of this product
                        // line.
                        dorroroHandle = Native.LoadLibrary(dorroroPath.ToString());
                        if (dorroroHandle == 0)
                            return null;
                    }
                    catch (Exception e)
                    {
                        // Any exception from the load call is printed and the method returns null;
                        // a zero handle also returns null.
                        Console.WriteLine(e.ToString());
                        return null;
                    }

                    // initialisation de dorroro
                    if (vmoptions != null)
                    {
                        // The options are copied into an array and sent as argc and argv of ANSI
                        // strings.
                        argv = new List<string>(vmoptions).ToArray();
                        argc = argv.Length;
                        if (DorroRo_initWithParameters(ref dorroroVapi, (int)productId, argc, argv) != 0)
                            return null;
                    }
                    else if (DorroRo_init(ref dorroroVapi, (int)productId) != 0)
                        return null;

                    // Init can report success and still leave the instance at zero; that case also
                    // returns null and nothing is cached.
                    if (dorroroVapi == 0)
                        return null;

                    // The object is cached only after a successful init, so a failed attempt can
                    // be retried later.
                    products[productId] = new ProductLine(productId);
                    products[productId].vapi = dorroroVapi;
                    products[productId].hdorroro = dorroroHandle;
                }
                // Returns the cached instance; repeated calls with the same id give the same object
                // and ignore later vmoptions.
                return products[productId];
            }
        }

        /// <summary>
        /// Methode qui initialise la gamme produit avec des vmoptions et retourne une erreur.
        /// </summary>
        /// <param name="productId">Gamme produit.</param>
        /// <param name="vmoptions">Collection des vm options.</param>
        /// <param name="err">Code d'erreur.</param>
        /// <returns>Une gamme de produit.</returns>
        public static ProductLine GetProduct(ProductLineID productId, IEnumerable<string> vmoptions, ref DorroRoError err)
        {
            String[] argv = null;
            int argc = 0;

            int ret;
             
            lock (products)
            {
                if (!products.ContainsKey(productId))
                {
                    // récupération du path du produit
                    var dorroroPath = new StringBuilder(256);
                    int dorroroVapi = 0;
                    if (DalverexHelper_getDorroRoPath(productId, dorroroPath, 256) != 0)
                        return null;

                    // chargement de la dll
                    int dorroroHandle;
                    try
                    {
                        dorroroHandle = Native.LoadLibrary(dorroroPath.ToString());
                        if (dorroroHandle == 0)
                            return null;
                    }
                    catch (Exception e)
                    {
                        Console.WriteLine(e.ToString());
                        return null;
                    }

                    // initialisation de dorroro
                    if (vmoptions != null)
                    {
                        argv = new List<string>(vmoptions).ToArray();
                        argc = argv.Length;
                        // The Ex variants return an error code, which is handed back through err.
                        ret = DorroRo_initWithParametersEx(ref dorroroVapi, (int)productId, argc, argv);
                    }
                    else
                        ret = DorroRo_initEx(ref dorroroVapi, (int)productId);

                    // err is set only when a new line is initialised; on a cache hit it keeps the
                    // caller's value.
                    err = (DorroRoError)ret;
                    // Expired data and licence states still give a usable instance; any other code
                    // returns null.
                    if (err != DorroRoError.DORRORO_OK
                        && err != DorroRoError.DORRORO_DATA_EXPIRED
                        && err != DorroRoError.DORRORO_LICENCE_EXPIRED
                        && err != DorroRoError.DORRORO_NO_LICENCE
                        && err != DorroRoError.DORRORO_BAD_LICENCE)
                             return null;

                    if (dorroroVapi == 0)
                        return null;

                    products[productId] = new ProductLine(productId);
                    products[productId].vapi = dorroroVapi;
                    products[productId].hdorroro = dorroroHandle;
                }
                return products[productId];
            }
        }
		
		
		/// <summary>
		/// Recupere un service
		/// </summary>
		/// <returns>retourne un service en fonction du type defini.</returns>
		public TService GetService<TService>() where TService : AbstractDalverexService<TService>, new()
        {
            // A fresh service is created on each call and bound to this line's API instance.
            var service = new TService();
            return service.GetInstance(vapi);
        }

        /// <summary>
        /// Méthode qui initialise la gamme produit sans vmoptions et retourne une erreur.
        /// </summary>
        /// <param name="productId">Gamme produit.</param>
        /// <param name="err">Code d'erreur.</param>
        /// <returns>Une gamme de produit.</returns>
        public static ProductLine GetProduct(ProductLineID productId, ref DorroRoError err)
        {
            // Same as the overload with vmoptions, passing null, so the plain DorroRo_initEx is
            // used.
            return GetProduct(productId, null, ref err);
        }
		
		#endregion




		#region Methodes pour platform invoke
        /// <summary>
        /// The caller supplies the buffer and its capacity in maxsize; the string is copied back as
        /// ANSI.
        /// </summary>
        [DllImport("dorroro.dll")]
        internal static extern int DorroRo_getVersion(
            [MarshalAs(UnmanagedType.LPStr)]StringBuilder version, int maxsize);

        [DllImport("dorroro.dll")]
        internal static extern void String_release(IntPtr p);

        [DllImport("dorroro.dll")]
        internal static extern int DorroRo_init(ref int vapi, int pid);

        [DllImport("dorroro.dll")]
        internal static extern int DorroRo_initWithParameters(ref int vapi, int pid, int argc,
            [MarshalAs(UnmanagedType.LPArray, ArraySubType = UnmanagedType.LPStr)] String[] argv);

        [DllImport("dorroro.dll")]
        internal static extern int DorroRo_initEx(ref int vapi, int pid);

        [DllImport("dorroro.dll")]
        internal static extern int DorroRo_initWithParametersEx(ref int vapi, int pid, int argc,
            [MarshalAs(UnmanagedType.LPArray, ArraySubType = UnmanagedType.LPStr)] String[] argv);

        [DllImport("dorroro.dll")]
        internal static extern void DorroRo_release(int vapi);

        /// <summary>
        /// These helper functions work before any product library has been loaded, so they can find
        /// installed lines and their paths.
        /// </summary>
        [DllImport("vidalhelper.dll")]
        internal static extern int DalverexHelper_getInstalledProducts(ref ProductLines products);

        [DllImport("vidalhelper.dll")]
        internal static extern int DalverexHelper_getDalverexProductName(ProductLineID productID,
            [MarshalAs(UnmanagedType.LPStr)] StringBuilder name, int maxsize);

        [DllImport("vidalhelper.dll")]
        internal static extern int DalverexHelper_getDorroRoPath(ProductLineID productID,
            [MarshalAs(UnmanagedType.LPStr)] StringBuilder path, int maxsize);
        #endregion
    }


    /// <summary>
    /// Classe parente des classes Metier.
    /// </summary>
    public abstract class DalverexBean
    {
        /// <summary>
        /// Native handle of the object; the derived Dispose methods set it to zero after release.
        /// </summary>
        public int _pointer;

        ///<summary>
        ///Constructeur du bean
        ///</summary>
        internal DalverexBean(int pointer)
        {
            this._pointer = pointer;
        }
    }
}
