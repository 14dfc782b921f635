Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("MelraRex.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Unable to access the selected source: {0}.
        '''</summary>
        Friend ReadOnly Property AccessSourceError_en() As String
            Get
                Return ResourceManager.GetString("AccessSourceError_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Impossible d&apos;accéder  à la source sélectionnée: {0}.
        '''</summary>
        Friend ReadOnly Property AccessSourceError_fr() As String
            Get
                Return ResourceManager.GetString("AccessSourceError_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Activate.
        '''</summary>
        Friend ReadOnly Property Activate_en() As String
            Get
                Return ResourceManager.GetString("Activate_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Activer.
        '''</summary>
        Friend ReadOnly Property Activate_fr() As String
            Get
                Return ResourceManager.GetString("Activate_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Advertising.
        '''</summary>
        Friend ReadOnly Property Advertising_en() As String
            Get
                Return ResourceManager.GetString("Advertising_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Publicité.
        '''</summary>
        Friend ReadOnly Property Advertising_fr() As String
            Get
                Return ResourceManager.GetString("Advertising_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Browse.
        '''</summary>
        Friend ReadOnly Property Browse_en() As String
            Get
                Return ResourceManager.GetString("Browse_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Parcourir.
        '''</summary>
        Friend ReadOnly Property Browse_fr() As String
            Get
                Return ResourceManager.GetString("Browse_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Building the report.
        '''</summary>
        Friend ReadOnly Property BuildingReport_en() As String
            Get
                Return ResourceManager.GetString("BuildingReport_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Construction du rapport.
        '''</summary>
        Friend ReadOnly Property BuildingReport_fr() As String
            Get
                Return ResourceManager.GetString("BuildingReport_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Buy.
        '''</summary>
        Friend ReadOnly Property Buy_en() As String
            Get
                Return ResourceManager.GetString("Buy_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Achetez.
        '''</summary>
        Friend ReadOnly Property Buy_fr() As String
            Get
                Return ResourceManager.GetString("Buy_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to impossible to complete the calculation expression.
        '''</summary>
        Friend ReadOnly Property CalcExpError_en() As String
            Get
                Return ResourceManager.GetString("CalcExpError_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Expression mathématique impossible à compléter.
        '''</summary>
        Friend ReadOnly Property CalcExpError_fr() As String
            Get
                Return ResourceManager.GetString("CalcExpError_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Calculation expression.
        '''</summary>
        Friend ReadOnly Property CalculationExpression_en() As String
            Get
                Return ResourceManager.GetString("CalculationExpression_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Expression mathématique.
        '''</summary>
        Friend ReadOnly Property CalculationExpression_fr() As String
            Get
                Return ResourceManager.GetString("CalculationExpression_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Cancel.
        '''</summary>
        Friend ReadOnly Property Cancel_en() As String
            Get
                Return ResourceManager.GetString("Cancel_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Annuler.
        '''</summary>
        Friend ReadOnly Property Cancel_fr() As String
            Get
                Return ResourceManager.GetString("Cancel_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Circular Reference.
        '''</summary>
        Friend ReadOnly Property CircularRef_en() As String
            Get
                Return ResourceManager.GetString("CircularRef_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Référence circulaire.
        '''</summary>
        Friend ReadOnly Property CircularRef_fr() As String
            Get
                Return ResourceManager.GetString("CircularRef_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Clear image.
        '''</summary>
        Friend ReadOnly Property ClearImage_en() As String
            Get
                Return ResourceManager.GetString("ClearImage_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Effacer image.
        '''</summary>
        Friend ReadOnly Property ClearImage_fr() As String
            Get
                Return ResourceManager.GetString("ClearImage_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Combobox.
        '''</summary>
        Friend ReadOnly Property Combobox_en() As String
            Get
                Return ResourceManager.GetString("Combobox_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Combobox.
        '''</summary>
        Friend ReadOnly Property Combobox_fr() As String
            Get
                Return ResourceManager.GetString("Combobox_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Combobox:.
        '''</summary>
        Friend ReadOnly Property Combobox1_en() As String
            Get
                Return ResourceManager.GetString("Combobox1_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Combobox:.
        '''</summary>
        Friend ReadOnly Property Combobox1_fr() As String
            Get
                Return ResourceManager.GetString("Combobox1_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The Combobox is empty.
        '''</summary>
        Friend ReadOnly Property ComboboxEmpty_en() As String
            Get
                Return ResourceManager.GetString("ComboboxEmpty_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to La liste déroulante est vide.
        '''</summary>
        Friend ReadOnly Property ComboboxEmpty_fr() As String
            Get
                Return ResourceManager.GetString("ComboboxEmpty_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Create a new field.
        '''</summary>
        Friend ReadOnly Property CreateField_en() As String
            Get
                Return ResourceManager.GetString("CreateField_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Créer un nouveau champ.
        '''</summary>
        Friend ReadOnly Property CreateField_fr() As String
            Get
                Return ResourceManager.GetString("CreateField_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Create the data relationship.
        '''</summary>
        Friend ReadOnly Property CreateRelation_en() As String
            Get
                Return ResourceManager.GetString("CreateRelation_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Création de la relation de données.
        '''</summary>
        Friend ReadOnly Property CreateRelation_fr() As String
            Get
                Return ResourceManager.GetString("CreateRelation_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Create table.
        '''</summary>
        Friend ReadOnly Property CreateTable_en() As String
            Get
                Return ResourceManager.GetString("CreateTable_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Créer une table.
        '''</summary>
        Friend ReadOnly Property CreateTable_fr() As String
            Get
                Return ResourceManager.GetString("CreateTable_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Creating the view.
        '''</summary>
        Friend ReadOnly Property CreateView_en() As String
            Get
                Return ResourceManager.GetString("CreateView_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to la création de la vue.
        '''</summary>
        Friend ReadOnly Property CreateView_fr() As String
            Get
                Return ResourceManager.GetString("CreateView_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Critical Error:.
        '''</summary>
        Friend ReadOnly Property CriticalError_en() As String
            Get
                Return ResourceManager.GetString("CriticalError_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Erreur critique:.
        '''</summary>
        Friend ReadOnly Property CriticalError_fr() As String
            Get
                Return ResourceManager.GetString("CriticalError_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Importing data.
        '''</summary>
        Friend ReadOnly Property DataImport_en() As String
            Get
                Return ResourceManager.GetString("DataImport_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to importation des données.
        '''</summary>
        Friend ReadOnly Property DataImport_fr() As String
            Get
                Return ResourceManager.GetString("DataImport_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The database already exists on the computer.
        '''</summary>
        Friend ReadOnly Property DBExist_en() As String
            Get
                Return ResourceManager.GetString("DBExist_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to La base de données existe deja sur l&apos;ordinateur.
        '''</summary>
        Friend ReadOnly Property DBExist_fr() As String
            Get
                Return ResourceManager.GetString("DBExist_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property dw_banner() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("dw_banner", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The calculation formula is empty.
        '''</summary>
        Friend ReadOnly Property EmptyCalcExp_en() As String
            Get
                Return ResourceManager.GetString("EmptyCalcExp_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to La formule de calcul est vide.
        '''</summary>
        Friend ReadOnly Property EmptyCalcExp_fr() As String
            Get
                Return ResourceManager.GetString("EmptyCalcExp_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Empty field.
        '''</summary>
        Friend ReadOnly Property EmptyField_en() As String
            Get
                Return ResourceManager.GetString("EmptyField_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Champ Vide.
        '''</summary>
        Friend ReadOnly Property EmptyField_fr() As String
            Get
                Return ResourceManager.GetString("EmptyField_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The field name is empty.
        '''</summary>
        Friend ReadOnly Property EmptyFieldName_en() As String
            Get
                Return ResourceManager.GetString("EmptyFieldName_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Le nom du champ est vide.
        '''</summary>
        Friend ReadOnly Property EmptyFieldName_fr() As String
            Get
                Return ResourceManager.GetString("EmptyFieldName_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The list has not been defined..
        '''</summary>
        Friend ReadOnly Property EmptyList_en() As String
            Get
                Return ResourceManager.GetString("EmptyList_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to La liste n&apos;a pas ete definie.
        '''</summary>
        Friend ReadOnly Property EmptyList_fr() As String
            Get
                Return ResourceManager.GetString("EmptyList_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The table name is empty.
        '''</summary>
        Friend ReadOnly Property EmptyTable_en() As String
            Get
                Return ResourceManager.GetString("EmptyTable_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to  Le nom de la table est vide.
        '''</summary>
        Friend ReadOnly Property EmptyTable_fr() As String
            Get
                Return ResourceManager.GetString("EmptyTable_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Error copying the database.
        '''</summary>
        Friend ReadOnly Property ErrCopyRefDB_en() As String
            Get
                Return ResourceManager.GetString("ErrCopyRefDB_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Erreur dans la copie de la base de données.
        '''</summary>
        Friend ReadOnly Property ErrCopyRefDB_fr() As String
            Get
                Return ResourceManager.GetString("ErrCopyRefDB_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Error creating folder:.
        '''</summary>
        Friend ReadOnly Property ErrCreateDir_en() As String
            Get
                Return ResourceManager.GetString("ErrCreateDir_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Erreur dans la création du répertoire:.
        '''</summary>
        Friend ReadOnly Property ErrCreateDir_fr() As String
            Get
                Return ResourceManager.GetString("ErrCreateDir_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Error opening the database.
        '''</summary>
        Friend ReadOnly Property ErrOpenDB_en() As String
            Get
                Return ResourceManager.GetString("ErrOpenDB_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Erreur dans l&apos;ouverture de la base de données.
        '''</summary>
        Friend ReadOnly Property ErrOpenDB_fr() As String
            Get
                Return ResourceManager.GetString("ErrOpenDB_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Error copying inputs database file to work folder:.
        '''</summary>
        Friend ReadOnly Property ErrorCopyFile_en() As String
            Get
                Return ResourceManager.GetString("ErrorCopyFile_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Erreur dans la copie des fichiers bases de données des entrées dans le répertoire personnels:.
        '''</summary>
        Friend ReadOnly Property ErrorCopyFile_fr() As String
            Get
                Return ResourceManager.GetString("ErrorCopyFile_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Error creating QuickAccess source folder:.
        '''</summary>
        Friend ReadOnly Property ErrorCreateDir_en() As String
            Get
                Return ResourceManager.GetString("ErrorCreateDir_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Erreur dans la création du répertoire des donnés sources dans Quick Access:.
        '''</summary>
        Friend ReadOnly Property ErrorCreateDir_fr() As String
            Get
                Return ResourceManager.GetString("ErrorCreateDir_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to error detail:.
        '''</summary>
        Friend ReadOnly Property ErrorDetail_en() As String
            Get
                Return ResourceManager.GetString("ErrorDetail_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Erreur detail:.
        '''</summary>
        Friend ReadOnly Property ErrorDetail_fr() As String
            Get
                Return ResourceManager.GetString("ErrorDetail_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to An error has occured while checking the field&apos;s name elements..
        '''</summary>
        Friend ReadOnly Property ErrorElement_en() As String
            Get
                Return ResourceManager.GetString("ErrorElement_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Erreur dans la vérification du nom des éléments du champ..
        '''</summary>
        Friend ReadOnly Property ErrorElement_fr() As String
            Get
                Return ResourceManager.GetString("ErrorElement_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Error retrieving inputs.
        '''</summary>
        Friend ReadOnly Property ErrorRetreiving_en() As String
            Get
                Return ResourceManager.GetString("ErrorRetreiving_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Erreur dans la récuperation des entrées.
        '''</summary>
        Friend ReadOnly Property ErrorRetreiving_fr() As String
            Get
                Return ResourceManager.GetString("ErrorRetreiving_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Error in creating the destination table:.
        '''</summary>
        Friend ReadOnly Property ErrorTable1_en() As String
            Get
                Return ResourceManager.GetString("ErrorTable1_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Erreur dans la création de la table de destination:.
        '''</summary>
        Friend ReadOnly Property ErrorTable1_fr() As String
            Get
                Return ResourceManager.GetString("ErrorTable1_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Error in the creation of the table:.
        '''</summary>
        Friend ReadOnly Property ErrorTable2_en() As String
            Get
                Return ResourceManager.GetString("ErrorTable2_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to erreur dans la creation de la table:.
        '''</summary>
        Friend ReadOnly Property ErrorTable2_fr() As String
            Get
                Return ResourceManager.GetString("ErrorTable2_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Field.
        '''</summary>
        Friend ReadOnly Property Field_en() As String
            Get
                Return ResourceManager.GetString("Field_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Champ.
        '''</summary>
        Friend ReadOnly Property Field_fr() As String
            Get
                Return ResourceManager.GetString("Field_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Field&apos;s content.
        '''</summary>
        Friend ReadOnly Property FieldContent_en() As String
            Get
                Return ResourceManager.GetString("FieldContent_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Contenu du champ.
        '''</summary>
        Friend ReadOnly Property FieldContent_fr() As String
            Get
                Return ResourceManager.GetString("FieldContent_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Field name not unique.
        '''</summary>
        Friend ReadOnly Property FieldNameNotUnique_en() As String
            Get
                Return ResourceManager.GetString("FieldNameNotUnique_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Le nom de champs n&apos;est pas unique.
        '''</summary>
        Friend ReadOnly Property FieldNameNotUnique_fr() As String
            Get
                Return ResourceManager.GetString("FieldNameNotUnique_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Field not found.
        '''</summary>
        Friend ReadOnly Property FieldNotFound_en() As String
            Get
                Return ResourceManager.GetString("FieldNotFound_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Champs Introuvable.
        '''</summary>
        Friend ReadOnly Property FieldNotFound_fr() As String
            Get
                Return ResourceManager.GetString("FieldNotFound_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Filters fields.
        '''</summary>
        Friend ReadOnly Property FiltersFields_en() As String
            Get
                Return ResourceManager.GetString("FiltersFields_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Champs filtres.
        '''</summary>
        Friend ReadOnly Property FiltersFields_fr() As String
            Get
                Return ResourceManager.GetString("FiltersFields_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Folder_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Folder_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Vous utilisez la version gratuite.
        '''</summary>
        Friend ReadOnly Property FreeVer_en() As String
            Get
                Return ResourceManager.GetString("FreeVer_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Vous utilisez la version gratuite..
        '''</summary>
        Friend ReadOnly Property FreeVer_fr() As String
            Get
                Return ResourceManager.GetString("FreeVer_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to General.
        '''</summary>
        Friend ReadOnly Property General_en() As String
            Get
                Return ResourceManager.GetString("General_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Général.
        '''</summary>
        Friend ReadOnly Property General_fr() As String
            Get
                Return ResourceManager.GetString("General_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Identity.
        '''</summary>
        Friend ReadOnly Property Identity_en() As String
            Get
                Return ResourceManager.GetString("Identity_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Identity.
        '''</summary>
        Friend ReadOnly Property Identity_fr() As String
            Get
                Return ResourceManager.GetString("Identity_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ImageNotFound() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ImageNotFound", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Image not found.
        '''</summary>
        Friend ReadOnly Property ImageNotFound_en() As String
            Get
                Return ResourceManager.GetString("ImageNotFound_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Image introuvable.
        '''</summary>
        Friend ReadOnly Property ImageNotFound_fr() As String
            Get
                Return ResourceManager.GetString("ImageNotFound_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Begin of the data import.
        '''</summary>
        Friend ReadOnly Property ImportBegin_en() As String
            Get
                Return ResourceManager.GetString("ImportBegin_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to debut de l&apos;importation des donnees.
        '''</summary>
        Friend ReadOnly Property ImportBegin_fr() As String
            Get
                Return ResourceManager.GetString("ImportBegin_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Importing data from the source table.
        '''</summary>
        Friend ReadOnly Property ImportDataTable_en() As String
            Get
                Return ResourceManager.GetString("ImportDataTable_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Importation des donnees depuis l&apos;entrée table susrce.
        '''</summary>
        Friend ReadOnly Property ImportDataTable_fr() As String
            Get
                Return ResourceManager.GetString("ImportDataTable_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Importing data in progress.
        '''</summary>
        Friend ReadOnly Property ImportInProgress_en() As String
            Get
                Return ResourceManager.GetString("ImportInProgress_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Importation des données en cours.
        '''</summary>
        Friend ReadOnly Property ImportInProgress_fr() As String
            Get
                Return ResourceManager.GetString("ImportInProgress_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Incorrect Combobox.
        '''</summary>
        Friend ReadOnly Property IncorrectCombobox_en() As String
            Get
                Return ResourceManager.GetString("IncorrectCombobox_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Combobox incorrect.
        '''</summary>
        Friend ReadOnly Property IncorrectCombobox_fr() As String
            Get
                Return ResourceManager.GetString("IncorrectCombobox_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Incorrect field.
        '''</summary>
        Friend ReadOnly Property IncorrectField_en() As String
            Get
                Return ResourceManager.GetString("IncorrectField_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Champ Incorrect.
        '''</summary>
        Friend ReadOnly Property IncorrectField_fr() As String
            Get
                Return ResourceManager.GetString("IncorrectField_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Incorrect field:.
        '''</summary>
        Friend ReadOnly Property IncorrectFieldLenName_en() As String
            Get
                Return ResourceManager.GetString("IncorrectFieldLenName_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Champ Incorrect:.
        '''</summary>
        Friend ReadOnly Property IncorrectFieldLenName_fr() As String
            Get
                Return ResourceManager.GetString("IncorrectFieldLenName_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to inserting data in the destination table.
        '''</summary>
        Friend ReadOnly Property InsertingData_en() As String
            Get
                Return ResourceManager.GetString("InsertingData_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Insertion des donnees dans la table de destination.
        '''</summary>
        Friend ReadOnly Property InsertingData_fr() As String
            Get
                Return ResourceManager.GetString("InsertingData_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Landscape.
        '''</summary>
        Friend ReadOnly Property Landscape_en() As String
            Get
                Return ResourceManager.GetString("Landscape_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Landscape.
        '''</summary>
        Friend ReadOnly Property Landscape_fr() As String
            Get
                Return ResourceManager.GetString("Landscape_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Activate.
        '''</summary>
        Friend ReadOnly Property LicActivate_en() As String
            Get
                Return ResourceManager.GetString("LicActivate_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Activer.
        '''</summary>
        Friend ReadOnly Property LicActivate_fr() As String
            Get
                Return ResourceManager.GetString("LicActivate_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to License key available.
        '''</summary>
        Friend ReadOnly Property LicKeyHelp_en() As String
            Get
                Return ResourceManager.GetString("LicKeyHelp_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to License key available.
        '''</summary>
        Friend ReadOnly Property LicKeyHelp_fr() As String
            Get
                Return ResourceManager.GetString("LicKeyHelp_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Linked column.
        '''</summary>
        Friend ReadOnly Property LinkedColumn_en() As String
            Get
                Return ResourceManager.GetString("LinkedColumn_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Colonne lieé.
        '''</summary>
        Friend ReadOnly Property LinkedColumn_fr() As String
            Get
                Return ResourceManager.GetString("LinkedColumn_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Linked field Error.
        '''</summary>
        Friend ReadOnly Property LinkedFieldError_en() As String
            Get
                Return ResourceManager.GetString("LinkedFieldError_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Erreur sur champ lié.
        '''</summary>
        Friend ReadOnly Property LinkedFieldError_fr() As String
            Get
                Return ResourceManager.GetString("LinkedFieldError_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Linked table.
        '''</summary>
        Friend ReadOnly Property LinkedTable_en() As String
            Get
                Return ResourceManager.GetString("LinkedTable_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Table liée.
        '''</summary>
        Friend ReadOnly Property LinkedTable_fr() As String
            Get
                Return ResourceManager.GetString("LinkedTable_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Columns&apos; list.
        '''</summary>
        Friend ReadOnly Property ListColumns_en() As String
            Get
                Return ResourceManager.GetString("ListColumns_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Liste de colonnes.
        '''</summary>
        Friend ReadOnly Property ListColumns_fr() As String
            Get
                Return ResourceManager.GetString("ListColumns_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Load image.
        '''</summary>
        Friend ReadOnly Property LoadImage_en() As String
            Get
                Return ResourceManager.GetString("LoadImage_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Charger image.
        '''</summary>
        Friend ReadOnly Property LoadImage_fr() As String
            Get
                Return ResourceManager.GetString("LoadImage_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property logo() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("logo", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Mapping Error:.
        '''</summary>
        Friend ReadOnly Property MappingError_en() As String
            Get
                Return ResourceManager.GetString("MappingError_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Erreur de Mapping:.
        '''</summary>
        Friend ReadOnly Property MappingError_fr() As String
            Get
                Return ResourceManager.GetString("MappingError_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Master table.
        '''</summary>
        Friend ReadOnly Property MasterTable_en() As String
            Get
                Return ResourceManager.GetString("MasterTable_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Table mere.
        '''</summary>
        Friend ReadOnly Property MasterTable_fr() As String
            Get
                Return ResourceManager.GetString("MasterTable_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Message.
        '''</summary>
        Friend ReadOnly Property Messag_en() As String
            Get
                Return ResourceManager.GetString("Messag_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Message.
        '''</summary>
        Friend ReadOnly Property Messag_fr() As String
            Get
                Return ResourceManager.GetString("Messag_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Navigation Error:.
        '''</summary>
        Friend ReadOnly Property NavigationError_en() As String
            Get
                Return ResourceManager.GetString("NavigationError_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Erreur de Navigation:.
        '''</summary>
        Friend ReadOnly Property NavigationError_fr() As String
            Get
                Return ResourceManager.GetString("NavigationError_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to No.
        '''</summary>
        Friend ReadOnly Property No_en() As String
            Get
                Return ResourceManager.GetString("No_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Non.
        '''</summary>
        Friend ReadOnly Property No_fr() As String
            Get
                Return ResourceManager.GetString("No_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to No data.
        '''</summary>
        Friend ReadOnly Property NoData_en() As String
            Get
                Return ResourceManager.GetString("NoData_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Aucune données.
        '''</summary>
        Friend ReadOnly Property NoData_fr() As String
            Get
                Return ResourceManager.GetString("NoData_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to No defined field found in configuration.
        '''</summary>
        Friend ReadOnly Property NoFieldDefined_en() As String
            Get
                Return ResourceManager.GetString("NoFieldDefined_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Aucun champ défini trouvé dans la configuration.
        '''</summary>
        Friend ReadOnly Property NoFieldDefined_fr() As String
            Get
                Return ResourceManager.GetString("NoFieldDefined_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to No table selected.
        '''</summary>
        Friend ReadOnly Property NoTableSelected_en() As String
            Get
                Return ResourceManager.GetString("NoTableSelected_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Aucune table sélectionnée.
        '''</summary>
        Friend ReadOnly Property NoTableSelected_fr() As String
            Get
                Return ResourceManager.GetString("NoTableSelected_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Not found.
        '''</summary>
        Friend ReadOnly Property NotFound_en() As String
            Get
                Return ResourceManager.GetString("NotFound_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Introuvable.
        '''</summary>
        Friend ReadOnly Property NotFound_fr() As String
            Get
                Return ResourceManager.GetString("NotFound_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to NULL.
        '''</summary>
        Friend ReadOnly Property NullText_en() As String
            Get
                Return ResourceManager.GetString("NullText_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to NULL.
        '''</summary>
        Friend ReadOnly Property NullText_fr() As String
            Get
                Return ResourceManager.GetString("NullText_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Erreur dans le parcourt de l&apos;object:.
        '''</summary>
        Friend ReadOnly Property ObjectError_en() As String
            Get
                Return ResourceManager.GetString("ObjectError_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Error translating the object:.
        '''</summary>
        Friend ReadOnly Property ObjectError_fr() As String
            Get
                Return ResourceManager.GetString("ObjectError_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The object name is empty.
        '''</summary>
        Friend ReadOnly Property ObjectName_en() As String
            Get
                Return ResourceManager.GetString("ObjectName_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Le nom de l&apos;objet est vide.
        '''</summary>
        Friend ReadOnly Property ObjectName_fr() As String
            Get
                Return ResourceManager.GetString("ObjectName_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to of the table.
        '''</summary>
        Friend ReadOnly Property OfTable_en() As String
            Get
                Return ResourceManager.GetString("OfTable_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to de la table.
        '''</summary>
        Friend ReadOnly Property OfTable_fr() As String
            Get
                Return ResourceManager.GetString("OfTable_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Page format.
        '''</summary>
        Friend ReadOnly Property PageFormat_en() As String
            Get
                Return ResourceManager.GetString("PageFormat_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Format de Page.
        '''</summary>
        Friend ReadOnly Property PageFormat_fr() As String
            Get
                Return ResourceManager.GetString("PageFormat_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Page orientation.
        '''</summary>
        Friend ReadOnly Property PageOrientation_en() As String
            Get
                Return ResourceManager.GetString("PageOrientation_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Orientation.
        '''</summary>
        Friend ReadOnly Property PageOrientation_fr() As String
            Get
                Return ResourceManager.GetString("PageOrientation_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Reading data.
        '''</summary>
        Friend ReadOnly Property ReadingData_en() As String
            Get
                Return ResourceManager.GetString("ReadingData_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to lecture des donnees.
        '''</summary>
        Friend ReadOnly Property ReadingData_fr() As String
            Get
                Return ResourceManager.GetString("ReadingData_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Inexisting reference file.
        '''</summary>
        Friend ReadOnly Property RefFileNotFound_en() As String
            Get
                Return ResourceManager.GetString("RefFileNotFound_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to le fichier de références n&apos;existe pas.
        '''</summary>
        Friend ReadOnly Property RefFileNotFound_fr() As String
            Get
                Return ResourceManager.GetString("RefFileNotFound_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Register accorded to ${0}.
        '''</summary>
        Friend ReadOnly Property RegAccordedTo_en() As String
            Get
                Return ResourceManager.GetString("RegAccordedTo_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Enregistrement accordé à ${0}.
        '''</summary>
        Friend ReadOnly Property RegAccordedTo_fr() As String
            Get
                Return ResourceManager.GetString("RegAccordedTo_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Enter your License key to register in the application.
        '''</summary>
        Friend ReadOnly Property RegHelp_en() As String
            Get
                Return ResourceManager.GetString("RegHelp_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Entrer votre license pour enregistrer l&apos;application.
        '''</summary>
        Friend ReadOnly Property RegHelp_fr() As String
            Get
                Return ResourceManager.GetString("RegHelp_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Register the product.
        '''</summary>
        Friend ReadOnly Property RegLicKey_en() As String
            Get
                Return ResourceManager.GetString("RegLicKey_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Enregistrer le produit.
        '''</summary>
        Friend ReadOnly Property RegLicKey_fr() As String
            Get
                Return ResourceManager.GetString("RegLicKey_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Registration for new columns.
        '''</summary>
        Friend ReadOnly Property RegrCol_en() As String
            Get
                Return ResourceManager.GetString("RegrCol_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Enregistrement pour les nouvelles colonnes.
        '''</summary>
        Friend ReadOnly Property RegrCol_fr() As String
            Get
                Return ResourceManager.GetString("RegrCol_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Relation.
        '''</summary>
        Friend ReadOnly Property Relation_en() As String
            Get
                Return ResourceManager.GetString("Relation_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Relation.
        '''</summary>
        Friend ReadOnly Property Relation_fr() As String
            Get
                Return ResourceManager.GetString("Relation_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Remove_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Remove_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Colonnes du rapport.
        '''</summary>
        Friend ReadOnly Property ReportColumns_en() As String
            Get
                Return ResourceManager.GetString("ReportColumns_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Colonnes du rapport.
        '''</summary>
        Friend ReadOnly Property ReportColumns_fr() As String
            Get
                Return ResourceManager.GetString("ReportColumns_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Row column group by.
        '''</summary>
        Friend ReadOnly Property RowColGroupBy_en() As String
            Get
                Return ResourceManager.GetString("RowColGroupBy_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to group par colonne de type ligne.
        '''</summary>
        Friend ReadOnly Property RowColGroupBy_fr() As String
            Get
                Return ResourceManager.GetString("RowColGroupBy_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Unable to connect to RefSource.
        '''</summary>
        Friend ReadOnly Property SecurityMsg_en() As String
            Get
                Return ResourceManager.GetString("SecurityMsg_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Impossible de se connecter au RefSource.
        '''</summary>
        Friend ReadOnly Property SecurityMsg_fr() As String
            Get
                Return ResourceManager.GetString("SecurityMsg_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Source column.
        '''</summary>
        Friend ReadOnly Property SrcColumn_en() As String
            Get
                Return ResourceManager.GetString("SrcColumn_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Colonne Source.
        '''</summary>
        Friend ReadOnly Property SrcColumn_fr() As String
            Get
                Return ResourceManager.GetString("SrcColumn_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Error in source field.
        '''</summary>
        Friend ReadOnly Property SrcFieldError_en() As String
            Get
                Return ResourceManager.GetString("SrcFieldError_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Erreur sur le champ Source.
        '''</summary>
        Friend ReadOnly Property SrcFieldError_fr() As String
            Get
                Return ResourceManager.GetString("SrcFieldError_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Source Table.
        '''</summary>
        Friend ReadOnly Property SrcTable_en() As String
            Get
                Return ResourceManager.GetString("SrcTable_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Table Source.
        '''</summary>
        Friend ReadOnly Property SrcTable_fr() As String
            Get
                Return ResourceManager.GetString("SrcTable_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Source table missing.
        '''</summary>
        Friend ReadOnly Property SrcTableEmpty_en() As String
            Get
                Return ResourceManager.GetString("SrcTableEmpty_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Table Source manquante.
        '''</summary>
        Friend ReadOnly Property SrcTableEmpty_fr() As String
            Get
                Return ResourceManager.GetString("SrcTableEmpty_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Stop.
        '''</summary>
        Friend ReadOnly Property Stop_en() As String
            Get
                Return ResourceManager.GetString("Stop_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Arrêter.
        '''</summary>
        Friend ReadOnly Property Stop_fr() As String
            Get
                Return ResourceManager.GetString("Stop_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Table.
        '''</summary>
        Friend ReadOnly Property Table_en() As String
            Get
                Return ResourceManager.GetString("Table_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Table.
        '''</summary>
        Friend ReadOnly Property Table_fr() As String
            Get
                Return ResourceManager.GetString("Table_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Invalid character in the table name.
        '''</summary>
        Friend ReadOnly Property TableNameErr_en() As String
            Get
                Return ResourceManager.GetString("TableNameErr_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Caractère non autorisé dans le nom de la table.
        '''</summary>
        Friend ReadOnly Property TableNameErr_fr() As String
            Get
                Return ResourceManager.GetString("TableNameErr_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Table name already exist.
        '''</summary>
        Friend ReadOnly Property TableNameNotUnique_en() As String
            Get
                Return ResourceManager.GetString("TableNameNotUnique_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Le nom de la table existe deja.
        '''</summary>
        Friend ReadOnly Property TableNameNotUnique_fr() As String
            Get
                Return ResourceManager.GetString("TableNameNotUnique_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Error in target field.
        '''</summary>
        Friend ReadOnly Property TarFieldError_en() As String
            Get
                Return ResourceManager.GetString("TarFieldError_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Erreur dans le champ Destination.
        '''</summary>
        Friend ReadOnly Property TarFieldError_fr() As String
            Get
                Return ResourceManager.GetString("TarFieldError_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Title.
        '''</summary>
        Friend ReadOnly Property Title_en() As String
            Get
                Return ResourceManager.GetString("Title_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tittre.
        '''</summary>
        Friend ReadOnly Property Title_fr() As String
            Get
                Return ResourceManager.GetString("Title_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Undefined.
        '''</summary>
        Friend ReadOnly Property Undefined_en() As String
            Get
                Return ResourceManager.GetString("Undefined_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Non définit.
        '''</summary>
        Friend ReadOnly Property Undefined_fr() As String
            Get
                Return ResourceManager.GetString("Undefined_fr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property wm() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("wm", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Yes.
        '''</summary>
        Friend ReadOnly Property Yes_en() As String
            Get
                Return ResourceManager.GetString("Yes_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Oui.
        '''</summary>
        Friend ReadOnly Property Yes_fr() As String
            Get
                Return ResourceManager.GetString("Yes_fr", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
