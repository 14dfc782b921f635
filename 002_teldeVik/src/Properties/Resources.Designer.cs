namespace teldeVik.Properties {
    /// <summary>
    ///   Une classe de ressource fortement typée destinée, entre autres, à la consultation des chaînes localisées.
    /// </summary>
    // Cette classe a été générée automatiquement par la classe StronglyTypedResourceBuilder
    // à l'aide d'un outil, tel que ResGen ou Visual Studio.
    // Pour ajouter ou supprimer un membre, modifiez votre fichier .ResX, puis réexécutez ResGen
    // avec l'option /str ou régénérez votre projet VS.
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    internal class Resources {

      internal Resources() {
        }
        private static global::System.Resources.ResourceManager _resMgr;
        
        private static global::System.Globalization.CultureInfo _resCulture;

        /// <summary>
        ///   Retourne l'instance ResourceManager mise en cache utilisée par cette classe.
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(_resMgr, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("teldeVik.Properties.Resources", typeof(Resources).Assembly);
                    _resMgr = temp;
                }
                return _resMgr;
            }
        }
        
        /// <summary>
        ///   Remplace la propriété CurrentUICulture du thread actuel pour toutes
        ///   les recherches de ressources à l'aide de cette classe de ressource fortement typée.
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Globalization.CultureInfo Culture {
            get {
                return _resCulture;
            }
            set {
                _resCulture = value;
            }
        }

        internal static string Advertising_en{
            get {
                return ResourceManager.GetString("Advertising_en", _resCulture);
            }
        }
        
        internal static string Advertising_fr{
            get {
                return ResourceManager.GetString("Advertising_fr", _resCulture);
            }
        }
        
        internal static string All_en{
            get {
                return ResourceManager.GetString("All_en", _resCulture);
            }
        }
        
        internal static string All_fr{
            get {
                return ResourceManager.GetString("All_fr", _resCulture);
            }
        }
        
        internal static string Cancel_en{
            get {
                return ResourceManager.GetString("Cancel_en", _resCulture);
            }
        }
        
        internal static string Cancel_fr{
            get {
                return ResourceManager.GetString("Cancel_fr", _resCulture);
            }
        }
        
        internal static string CardSize_en{
            get {
                return ResourceManager.GetString("CardSize_en", _resCulture);
            }
        }
        
        internal static string CardSize_fr{
            get {
                return ResourceManager.GetString("CardSize_fr", _resCulture);
            }
        }
        
        internal static string DataSource_en{
            get {
                return ResourceManager.GetString("DataSource_en", _resCulture);
            }
        }
        
        internal static string DataSource_fr{
            get {
                return ResourceManager.GetString("DataSource_fr", _resCulture);
            }
        }
        
        internal static string Description_en{
            get {
                return ResourceManager.GetString("Description_en", _resCulture);
            }
        }
        
        internal static string Description_fr{
            get {
                return ResourceManager.GetString("Description_fr", _resCulture);
            }
        }
        
        internal static string EductionAndCommerce_en{
            get {
                return ResourceManager.GetString("EductionAndCommerce_en", _resCulture);
            }
        }
        
        internal static string EductionAndCommerce_fr{
            get {
                return ResourceManager.GetString("EductionAndCommerce_fr", _resCulture);
            }
        }
        
        internal static string FilterByCat_en{
            get {
                return ResourceManager.GetString("FilterByCat_en", _resCulture);
            }
        }
        
        internal static string FilterByCat_fr{
            get {
                return ResourceManager.GetString("FilterByCat_fr", _resCulture);
            }
        }
        
        internal static string Height_en{
            get {
                return ResourceManager.GetString("Height_en", _resCulture);
            }
        }
        
        internal static string Height_fr{
            get {
                return ResourceManager.GetString("Height_fr", _resCulture);
            }
        }
        
        internal static string HomeAndPersonal_en{
            get {
                return ResourceManager.GetString("HomeAndPersonal_en", _resCulture);
            }
        }
        
        internal static string HomeAndPersonal_fr{
            get {
                return ResourceManager.GetString("HomeAndPersonal_fr", _resCulture);
            }
        }
        
        internal static string Image_en{
            get {
                return ResourceManager.GetString("Image_en", _resCulture);
            }
        }
        
        internal static string Image_fr{
            get {
                return ResourceManager.GetString("Image_fr", _resCulture);
            }
        }
        
        internal static string ImageSize_en{
            get {
                return ResourceManager.GetString("ImageSize_en", _resCulture);
            }
        }
        
        internal static string ImageSize_fr{
            get {
                return ResourceManager.GetString("ImageSize_fr", _resCulture);
            }
        }
        
        internal static string InformationTechnology_en{
            get {
                return ResourceManager.GetString("InformationTechnology_en", _resCulture);
            }
        }
        
        internal static string InformationTechnology_fr{
            get {
                return ResourceManager.GetString("InformationTechnology_fr", _resCulture);
            }
        }
        
        internal static string ModelManager_en{
            get {
                return ResourceManager.GetString("ModelManager_en", _resCulture);
            }
        }
        
        internal static string ModelManager_fr{
            get {
                return ResourceManager.GetString("ModelManager_fr", _resCulture);
            }
        }
        
        internal static string Name_en{
            get {
                return ResourceManager.GetString("Name_en", _resCulture);
            }
        }
        
        internal static string Name_fr{
            get {
                return ResourceManager.GetString("Name_fr", _resCulture);
            }
        }
        
        internal static string No_Image_en{
            get {
                return ResourceManager.GetString("No_Image_en", _resCulture);
            }
        }
        
        internal static string No_Image_fr{
            get {
                return ResourceManager.GetString("No_Image_fr", _resCulture);
            }
        }
        
        internal static System.Drawing.Bitmap paysage2 {
            get {
                object obj = ResourceManager.GetObject("paysage2", _resCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static string Professional_en{
            get {
                return ResourceManager.GetString("Professional_en", _resCulture);
            }
        }
        
        internal static string Professional_fr{
            get {
                return ResourceManager.GetString("Professional_fr", _resCulture);
            }
        }
        
        internal static string Select_en{
            get {
                return ResourceManager.GetString("Select_en", _resCulture);
            }
        }
        
        internal static string Select_fr{
            get {
                return ResourceManager.GetString("Select_fr", _resCulture);
            }
        }
        
        internal static string Style_en{
            get {
                return ResourceManager.GetString("Style_en", _resCulture);
            }
        }
        
        internal static string Style_fr{
            get {
                return ResourceManager.GetString("Style_fr", _resCulture);
            }
        }
        
        internal static string TablesCount_en{
            get {
                return ResourceManager.GetString("TablesCount_en", _resCulture);
            }
        }
        
        internal static string TablesCount_fr{
            get {
                return ResourceManager.GetString("TablesCount_fr", _resCulture);
            }
        }
        
        internal static string Title_en{
            get {
                return ResourceManager.GetString("Title_en", _resCulture);
            }
        }
        
        internal static string Title_fr{
            get {
                return ResourceManager.GetString("Title_fr", _resCulture);
            }
        }
        
        internal static string Title2_en{
            get {
                return ResourceManager.GetString("Title2_en", _resCulture);
            }
        }
        
        internal static string Title2_fr{
            get {
                return ResourceManager.GetString("Title2_fr", _resCulture);
            }
        }
        
        internal static string ViewDescription_en{
            get {
                return ResourceManager.GetString("ViewDescription_en", _resCulture);
            }
        }
        
        internal static string ViewDescription_fr{
            get {
                return ResourceManager.GetString("ViewDescription_fr", _resCulture);
            }
        }
        
        internal static string ViewHeader_en{
            get {
                return ResourceManager.GetString("ViewHeader_en", _resCulture);
            }
        }
        
        internal static string ViewHeader_fr{
            get {
                return ResourceManager.GetString("ViewHeader_fr", _resCulture);
            }
        }
        
        internal static string ViewImage_en{
            get {
                return ResourceManager.GetString("ViewImage_en", _resCulture);
            }
        }
        
        internal static string ViewImage_fr{
            get {
                return ResourceManager.GetString("ViewImage_fr", _resCulture);
            }
        }
        
        internal static string ViewSubTitle_en{
            get {
                return ResourceManager.GetString("ViewSubTitle_en", _resCulture);
            }
        }
        
        internal static string ViewSubTitle_fr{
            get {
                return ResourceManager.GetString("ViewSubTitle_fr", _resCulture);
            }
        }
        
        internal static string ViewTitle_en{
            get {
                return ResourceManager.GetString("ViewTitle_en", _resCulture);
            }
        }
        
        internal static string ViewTitle_fr{
            get {
                return ResourceManager.GetString("ViewTitle_fr", _resCulture);
            }
        }
        
        internal static string Width_en{
            get {
                return ResourceManager.GetString("Width_en", _resCulture);
            }
        }
        
        internal static string Width_fr{
            get {
                return ResourceManager.GetString("Width_fr", _resCulture);
            }
        }
    }
}
