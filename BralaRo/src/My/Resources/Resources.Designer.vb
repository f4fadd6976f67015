Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property ButtonClose() As String
            Get
                Return ResourceManager.GetString("ButtonClose", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonNew() As String
            Get
                Return ResourceManager.GetString("ButtonNew", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonOpen() As String
            Get
                Return ResourceManager.GetString("ButtonOpen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorFileNotFound() As String
            Get
                Return ResourceManager.GetString("ErrorFileNotFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorVelmelinNoLegend() As String
            Get
                Return ResourceManager.GetString("ErrorVelmelinNoLegend", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorRaDExNotConnected() As String
            Get
                Return ResourceManager.GetString("ErrorRaDExNotConnected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FilterGeoVisProject() As String
            Get
                Return ResourceManager.GetString("FilterGeoVisProject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FilterGeoVisTNL() As String
            Get
                Return ResourceManager.GetString("FilterGeoVisTNL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FilterVelmelin2file() As String
            Get
                Return ResourceManager.GetString("FilterVelmelin2file", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoDoesNotExistDoYouWantToSearchTheFile() As String
            Get
                Return ResourceManager.GetString("InfoDoesNotExistDoYouWantToSearchTheFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoDoYouWantToLoadTheLocalFile() As String
            Get
                Return ResourceManager.GetString("InfoDoYouWantToLoadTheLocalFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoDuplicatedAttribute() As String
            Get
                Return ResourceManager.GetString("InfoDuplicatedAttribute", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoInsteadOfTheFileAtThePathSavedInTheProject() As String
            Get
                Return ResourceManager.GetString("InfoInsteadOfTheFileAtThePathSavedInTheProject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoVelmelinCreateAttributes() As String
            Get
                Return ResourceManager.GetString("InfoVelmelinCreateAttributes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoVelmelinFieldCODE() As String
            Get
                Return ResourceManager.GetString("InfoVelmelinFieldCODE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoVelmelinFieldDIAM() As String
            Get
                Return ResourceManager.GetString("InfoVelmelinFieldDIAM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoVelmelinFieldMIXED() As String
            Get
                Return ResourceManager.GetString("InfoVelmelinFieldMIXED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoVelmelinFieldPERC() As String
            Get
                Return ResourceManager.GetString("InfoVelmelinFieldPERC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoVelmelinFields() As String
            Get
                Return ResourceManager.GetString("InfoVelmelinFields", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoVelmelinFieldUSERLABEL() As String
            Get
                Return ResourceManager.GetString("InfoVelmelinFieldUSERLABEL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoVelmelinFileLegend() As String
            Get
                Return ResourceManager.GetString("InfoVelmelinFileLegend", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoVelmelinLegendName() As String
            Get
                Return ResourceManager.GetString("InfoVelmelinLegendName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoVelmelinMaskFields() As String
            Get
                Return ResourceManager.GetString("InfoVelmelinMaskFields", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoVelmelinNumberOfClasses() As String
            Get
                Return ResourceManager.GetString("InfoVelmelinNumberOfClasses", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoVelmelinSetting() As String
            Get
                Return ResourceManager.GetString("InfoVelmelinSetting", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoNone() As String
            Get
                Return ResourceManager.GetString("InfoNone", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoOptional() As String
            Get
                Return ResourceManager.GetString("InfoOptional", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoRasterThemeToCreate() As String
            Get
                Return ResourceManager.GetString("InfoRasterThemeToCreate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoRasterThemeToCreate1() As String
            Get
                Return ResourceManager.GetString("InfoRasterThemeToCreate1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoRasterThemeToCreate2() As String
            Get
                Return ResourceManager.GetString("InfoRasterThemeToCreate2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoSaveProjectChanges() As String
            Get
                Return ResourceManager.GetString("InfoSaveProjectChanges", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoSaveRaster() As String
            Get
                Return ResourceManager.GetString("InfoSaveRaster", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MacroHelp() As String
            Get
                Return ResourceManager.GetString("MacroHelp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MacroLoad() As String
            Get
                Return ResourceManager.GetString("MacroLoad", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MacroMethods() As String
            Get
                Return ResourceManager.GetString("MacroMethods", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MacroNew() As String
            Get
                Return ResourceManager.GetString("MacroNew", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MacroRequests() As String
            Get
                Return ResourceManager.GetString("MacroRequests", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MacroRun() As String
            Get
                Return ResourceManager.GetString("MacroRun", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MacroSave() As String
            Get
                Return ResourceManager.GetString("MacroSave", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MacroSaveAs() As String
            Get
                Return ResourceManager.GetString("MacroSaveAs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MacroSaveChanges() As String
            Get
                Return ResourceManager.GetString("MacroSaveChanges", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MacroTitle() As String
            Get
                Return ResourceManager.GetString("MacroTitle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RemoteImpossibleToCheckUpgrade() As String
            Get
                Return ResourceManager.GetString("RemoteImpossibleToCheckUpgrade", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RemoteNeedToUpgrade() As String
            Get
                Return ResourceManager.GetString("RemoteNeedToUpgrade", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RemoteNeedToUpgradeBIS() As String
            Get
                Return ResourceManager.GetString("RemoteNeedToUpgradeBIS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RemoteNoConnectionAvailable() As String
            Get
                Return ResourceManager.GetString("RemoteNoConnectionAvailable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RemotePressOKtoOpenLink() As String
            Get
                Return ResourceManager.GetString("RemotePressOKtoOpenLink", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RemoteSoftwareUpToDate() As String
            Get
                Return ResourceManager.GetString("RemoteSoftwareUpToDate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RemoteUpgradeAvailable() As String
            Get
                Return ResourceManager.GetString("RemoteUpgradeAvailable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ActionApplicationInfo() As String
            Get
                Return ResourceManager.GetString("ActionApplicationInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ActionArrowTools() As String
            Get
                Return ResourceManager.GetString("ActionArrowTools", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ActionCodingTools() As String
            Get
                Return ResourceManager.GetString("ActionCodingTools", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ActionCutCopyPasteTools() As String
            Get
                Return ResourceManager.GetString("ActionCutCopyPasteTools", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ActionEditPolygons() As String
            Get
                Return ResourceManager.GetString("ActionEditPolygons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ActionGoogleTools() As String
            Get
                Return ResourceManager.GetString("ActionGoogleTools", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ActionGroup() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ActionGroup", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ActionHelp() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ActionHelp", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ActionIcon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ActionIcon", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ActionLCCSbar() As String
            Get
                Return ResourceManager.GetString("ActionLCCSbar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ActionList() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ActionList", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ActionMadCatAutomaticClustering() As String
            Get
                Return ResourceManager.GetString("ActionMadCatAutomaticClustering", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ActionMadCatChangeDetection() As String
            Get
                Return ResourceManager.GetString("ActionMadCatChangeDetection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ActionMadCatDotGrid() As String
            Get
                Return ResourceManager.GetString("ActionMadCatDotGrid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ActionMadCatExportingData() As String
            Get
                Return ResourceManager.GetString("ActionMadCatExportingData", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ActionMadCatExtendedCodingTools() As String
            Get
                Return ResourceManager.GetString("ActionMadCatExtendedCodingTools", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ActionMadCatExtraLayer() As String
            Get
                Return ResourceManager.GetString("ActionMadCatExtraLayer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ActionMadCatRasterTools() As String
            Get
                Return ResourceManager.GetString("ActionMadCatRasterTools", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ActionMadCatReferenceLayer() As String
            Get
                Return ResourceManager.GetString("ActionMadCatReferenceLayer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ActionMadCatRegionOfInterest() As String
            Get
                Return ResourceManager.GetString("ActionMadCatRegionOfInterest", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ActionMadCatSegmentation() As String
            Get
                Return ResourceManager.GetString("ActionMadCatSegmentation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ActionMadCatTrainingAreas() As String
            Get
                Return ResourceManager.GetString("ActionMadCatTrainingAreas", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ActionMeasureTools() As String
            Get
                Return ResourceManager.GetString("ActionMeasureTools", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ActionMultipleWindows() As String
            Get
                Return ResourceManager.GetString("ActionMultipleWindows", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ActionPrinting() As String
            Get
                Return ResourceManager.GetString("ActionPrinting", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ActionProjectManagement() As String
            Get
                Return ResourceManager.GetString("ActionProjectManagement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ActionProjectUtility() As String
            Get
                Return ResourceManager.GetString("ActionProjectUtility", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ActionQueryTools() As String
            Get
                Return ResourceManager.GetString("ActionQueryTools", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ActionSelection() As String
            Get
                Return ResourceManager.GetString("ActionSelection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ActionSymbology() As String
            Get
                Return ResourceManager.GetString("ActionSymbology", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ActionTableTools() As String
            Get
                Return ResourceManager.GetString("ActionTableTools", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ActionThemeManagement() As String
            Get
                Return ResourceManager.GetString("ActionThemeManagement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ActionZoomTools() As String
            Get
                Return ResourceManager.GetString("ActionZoomTools", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ActionZoomToolsAdditional() As String
            Get
                Return ResourceManager.GetString("ActionZoomToolsAdditional", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ActivateView() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("ActivateView", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property BitmapGestioneROI_INN() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BitmapGestioneROI_INN", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BitmapGestioneROI_INS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BitmapGestioneROI_INS", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BitmapGestioneROI_ISN() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BitmapGestioneROI_ISN", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BitmapGestioneROI_ISS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BitmapGestioneROI_ISS", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BitmapGestioneROI_ONN() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BitmapGestioneROI_ONN", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BitmapGestioneROI_ONS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BitmapGestioneROI_ONS", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BitmapGestioneROI_OSN() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BitmapGestioneROI_OSN", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BitmapGestioneROI_OSS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BitmapGestioneROI_OSS", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property btROIdisable() As String
            Get
                Return ResourceManager.GetString("btROIdisable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property btROIenable() As String
            Get
                Return ResourceManager.GetString("btROIenable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonActivate() As String
            Get
                Return ResourceManager.GetString("ButtonActivate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonAdd() As String
            Get
                Return ResourceManager.GetString("ButtonAdd", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonAllowNormalSymbEditWhenVelmelinIsSet() As String
            Get
                Return ResourceManager.GetString("ButtonAllowNormalSymbEditWhenVelmelinIsSet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonApply() As String
            Get
                Return ResourceManager.GetString("ButtonApply", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonApplyPreset() As String
            Get
                Return ResourceManager.GetString("ButtonApplyPreset", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonCancel() As String
            Get
                Return ResourceManager.GetString("ButtonCancel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonChangeBorder() As String
            Get
                Return ResourceManager.GetString("ButtonChangeBorder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonChangeBorderAndColors() As String
            Get
                Return ResourceManager.GetString("ButtonChangeBorderAndColors", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonCircleShape() As String
            Get
                Return ResourceManager.GetString("ButtonCircleShape", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonClassDetails() As String
            Get
                Return ResourceManager.GetString("ButtonClassDetails", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonCodeAllPolygon() As String
            Get
                Return ResourceManager.GetString("ButtonCodeAllPolygon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonCodePolygon() As String
            Get
                Return ResourceManager.GetString("ButtonCodePolygon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonCodeSubSamples() As String
            Get
                Return ResourceManager.GetString("ButtonCodeSubSamples", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonCustomize() As String
            Get
                Return ResourceManager.GetString("ButtonCustomize", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonDelClass() As String
            Get
                Return ResourceManager.GetString("ButtonDelClass", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonDelete() As String
            Get
                Return ResourceManager.GetString("ButtonDelete", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonDelPreset() As String
            Get
                Return ResourceManager.GetString("ButtonDelPreset", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonDown() As String
            Get
                Return ResourceManager.GetString("ButtonDown", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonGroup() As String
            Get
                Return ResourceManager.GetString("ButtonGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonHelp() As String
            Get
                Return ResourceManager.GetString("ButtonHelp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonIcon() As String
            Get
                Return ResourceManager.GetString("ButtonIcon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonLC2LU() As String
            Get
                Return ResourceManager.GetString("ButtonLC2LU", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonLCCSclassifiers() As String
            Get
                Return ResourceManager.GetString("ButtonLCCSclassifiers", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonLCCScode() As String
            Get
                Return ResourceManager.GetString("ButtonLCCScode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonLCCSlccsInfo() As String
            Get
                Return ResourceManager.GetString("ButtonLCCSlccsInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonLCCSlccsLabel() As String
            Get
                Return ResourceManager.GetString("ButtonLCCSlccsLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonLCCSlist() As String
            Get
                Return ResourceManager.GetString("ButtonLCCSlist", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonLCCSroot() As String
            Get
                Return ResourceManager.GetString("ButtonLCCSroot", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonLCCSuserDescription() As String
            Get
                Return ResourceManager.GetString("ButtonLCCSuserDescription", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonLCCSuserInfo() As String
            Get
                Return ResourceManager.GetString("ButtonLCCSuserInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonLCCSuserLabel() As String
            Get
                Return ResourceManager.GetString("ButtonLCCSuserLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonLCCSuserName() As String
            Get
                Return ResourceManager.GetString("ButtonLCCSuserName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonLCCSxml() As String
            Get
                Return ResourceManager.GetString("ButtonLCCSxml", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonLegend() As String
            Get
                Return ResourceManager.GetString("ButtonLegend", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonList() As String
            Get
                Return ResourceManager.GetString("ButtonList", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonMadCatLoadRaster() As String
            Get
                Return ResourceManager.GetString("ButtonMadCatLoadRaster", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonMadCatLoadRDE() As String
            Get
                Return ResourceManager.GetString("ButtonMadCatLoadRDE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonMadCatSaveAllRaster() As String
            Get
                Return ResourceManager.GetString("ButtonMadCatSaveAllRaster", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonMadCatSaveSelectedRaster() As String
            Get
                Return ResourceManager.GetString("ButtonMadCatSaveSelectedRaster", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonMadCatUnloadAllRaster() As String
            Get
                Return ResourceManager.GetString("ButtonMadCatUnloadAllRaster", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonMadCatUnloadSelectedRaster() As String
            Get
                Return ResourceManager.GetString("ButtonMadCatUnloadSelectedRaster", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonMoveClassDown() As String
            Get
                Return ResourceManager.GetString("ButtonMoveClassDown", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonMoveClassUp() As String
            Get
                Return ResourceManager.GetString("ButtonMoveClassUp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonMoveDown() As String
            Get
                Return ResourceManager.GetString("ButtonMoveDown", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonMoveUp() As String
            Get
                Return ResourceManager.GetString("ButtonMoveUp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonNewAttributes() As String
            Get
                Return ResourceManager.GetString("ButtonNewAttributes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonNewClass() As String
            Get
                Return ResourceManager.GetString("ButtonNewClass", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonNewPreset() As String
            Get
                Return ResourceManager.GetString("ButtonNewPreset", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonOK() As String
            Get
                Return ResourceManager.GetString("ButtonOK", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonOpen10x10Raster() As String
            Get
                Return ResourceManager.GetString("ButtonOpen10x10Raster", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonOpen20x20Raster() As String
            Get
                Return ResourceManager.GetString("ButtonOpen20x20Raster", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonOpenFullRaster() As String
            Get
                Return ResourceManager.GetString("ButtonOpenFullRaster", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonPreview() As String
            Get
                Return ResourceManager.GetString("ButtonPreview", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonPrint() As String
            Get
                Return ResourceManager.GetString("ButtonPrint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonRandomizeSize() As String
            Get
                Return ResourceManager.GetString("ButtonRandomizeSize", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonRecentClasses() As String
            Get
                Return ResourceManager.GetString("ButtonRecentClasses", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonRectShape() As String
            Get
                Return ResourceManager.GetString("ButtonRectShape", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonReference() As String
            Get
                Return ResourceManager.GetString("ButtonReference", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonResetActionsTree() As String
            Get
                Return ResourceManager.GetString("ButtonResetActionsTree", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonResetAll() As String
            Get
                Return ResourceManager.GetString("ButtonResetAll", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonResetLegend() As String
            Get
                Return ResourceManager.GetString("ButtonResetLegend", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonResetLegendView() As String
            Get
                Return ResourceManager.GetString("ButtonResetLegendView", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonResetToolbar() As String
            Get
                Return ResourceManager.GetString("ButtonResetToolbar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonSave() As String
            Get
                Return ResourceManager.GetString("ButtonSave", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonSaveAs() As String
            Get
                Return ResourceManager.GetString("ButtonSaveAs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonSaveChanges() As String
            Get
                Return ResourceManager.GetString("ButtonSaveChanges", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonSaveClassTemplate() As String
            Get
                Return ResourceManager.GetString("ButtonSaveClassTemplate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonSelect() As String
            Get
                Return ResourceManager.GetString("ButtonSelect", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonSelectPolygon() As String
            Get
                Return ResourceManager.GetString("ButtonSelectPolygon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonSetSymbology() As String
            Get
                Return ResourceManager.GetString("ButtonSetSymbology", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonSettings() As String
            Get
                Return ResourceManager.GetString("ButtonSettings", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonSetTrasparent() As String
            Get
                Return ResourceManager.GetString("ButtonSetTrasparent", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonShowGraphAll() As String
            Get
                Return ResourceManager.GetString("ButtonShowGraphAll", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonShowGraphClass() As String
            Get
                Return ResourceManager.GetString("ButtonShowGraphClass", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonShowLabels() As String
            Get
                Return ResourceManager.GetString("ButtonShowLabels", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonSplitInterval() As String
            Get
                Return ResourceManager.GetString("ButtonSplitInterval", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonUp() As String
            Get
                Return ResourceManager.GetString("ButtonUp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonUpdateInterval() As String
            Get
                Return ResourceManager.GetString("ButtonUpdateInterval", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonVelmelinAllowSymbEditing() As String
            Get
                Return ResourceManager.GetString("ButtonVelmelinAllowSymbEditing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonVelmelinShowWinTools() As String
            Get
                Return ResourceManager.GetString("ButtonVelmelinShowWinTools", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonViewLEFT() As String
            Get
                Return ResourceManager.GetString("ButtonViewLEFT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonViewLL() As String
            Get
                Return ResourceManager.GetString("ButtonViewLL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonViewLOWER() As String
            Get
                Return ResourceManager.GetString("ButtonViewLOWER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonViewLR() As String
            Get
                Return ResourceManager.GetString("ButtonViewLR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonViewRIGHT() As String
            Get
                Return ResourceManager.GetString("ButtonViewRIGHT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonViewSingle() As String
            Get
                Return ResourceManager.GetString("ButtonViewSingle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonViewUL() As String
            Get
                Return ResourceManager.GetString("ButtonViewUL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonViewUPPER() As String
            Get
                Return ResourceManager.GetString("ButtonViewUPPER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonViewUR() As String
            Get
                Return ResourceManager.GetString("ButtonViewUR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DelItem() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DelItem", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Earth() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Earth", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property ErrorCompilingHelpFile() As String
            Get
                Return ResourceManager.GetString("ErrorCompilingHelpFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorDefaultVelmelinWillBeLoaded() As String
            Get
                Return ResourceManager.GetString("ErrorDefaultVelmelinWillBeLoaded", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorDuplicatedCode() As String
            Get
                Return ResourceManager.GetString("ErrorDuplicatedCode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErroreOpenVelmelinStyleLegendBeforeEditing() As String
            Get
                Return ResourceManager.GetString("ErroreOpenVelmelinStyleLegendBeforeEditing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorExcelNotFound() As String
            Get
                Return ResourceManager.GetString("ErrorExcelNotFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorFunctionNotDefined() As String
            Get
                Return ResourceManager.GetString("ErrorFunctionNotDefined", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorFunctionNotUsable() As String
            Get
                Return ResourceManager.GetString("ErrorFunctionNotUsable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorGroupAlreadyExisting() As String
            Get
                Return ResourceManager.GetString("ErrorGroupAlreadyExisting", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorHorizontalOnly1and2() As String
            Get
                Return ResourceManager.GetString("ErrorHorizontalOnly1and2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorImpossibleCustomizeSymbology() As String
            Get
                Return ResourceManager.GetString("ErrorImpossibleCustomizeSymbology", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorImpossibleToCalculateMapScale() As String
            Get
                Return ResourceManager.GetString("ErrorImpossibleToCalculateMapScale", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorImpossibleToCodeClassNotCreated() As String
            Get
                Return ResourceManager.GetString("ErrorImpossibleToCodeClassNotCreated", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorModificationsNotAllowed() As String
            Get
                Return ResourceManager.GetString("ErrorModificationsNotAllowed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorNoAttributeAvailable() As String
            Get
                Return ResourceManager.GetString("ErrorNoAttributeAvailable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorNoCodedPolygons() As String
            Get
                Return ResourceManager.GetString("ErrorNoCodedPolygons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorNoObjectInCurrentLayer() As String
            Get
                Return ResourceManager.GetString("ErrorNoObjectInCurrentLayer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorNoRasterVisible() As String
            Get
                Return ResourceManager.GetString("ErrorNoRasterVisible", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorNoStandardLandCoverAttributeFound() As String
            Get
                Return ResourceManager.GetString("ErrorNoStandardLandCoverAttributeFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorNoStandardLandUseAttributeFound() As String
            Get
                Return ResourceManager.GetString("ErrorNoStandardLandUseAttributeFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorNotWithRGBcombination() As String
            Get
                Return ResourceManager.GetString("ErrorNotWithRGBcombination", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorNoUsefulAttributeFOund() As String
            Get
                Return ResourceManager.GetString("ErrorNoUsefulAttributeFOund", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorOnlyOnTrueRaster() As String
            Get
                Return ResourceManager.GetString("ErrorOnlyOnTrueRaster", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorPolygonNotCoded() As String
            Get
                Return ResourceManager.GetString("ErrorPolygonNotCoded", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorRaDExAlreadyConnected() As String
            Get
                Return ResourceManager.GetString("ErrorRaDExAlreadyConnected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorRasterUseShift() As String
            Get
                Return ResourceManager.GetString("ErrorRasterUseShift", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorReportContinue() As String
            Get
                Return ResourceManager.GetString("ErrorReportContinue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorReportNumClassNotPresent() As String
            Get
                Return ResourceManager.GetString("ErrorReportNumClassNotPresent", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorReportNumWrongCode() As String
            Get
                Return ResourceManager.GetString("ErrorReportNumWrongCode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorSaveProjectBeforeLoadingLegend() As String
            Get
                Return ResourceManager.GetString("ErrorSaveProjectBeforeLoadingLegend", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorSetupProblems() As String
            Get
                Return ResourceManager.GetString("ErrorSetupProblems", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorStartGoogleBeforeContinue() As String
            Get
                Return ResourceManager.GetString("ErrorStartGoogleBeforeContinue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorToolbarNotDefined() As String
            Get
                Return ResourceManager.GetString("ErrorToolbarNotDefined", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorToolNotAvailable() As String
            Get
                Return ResourceManager.GetString("ErrorToolNotAvailable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorTreesImpossibleToDisplay() As String
            Get
                Return ResourceManager.GetString("ErrorTreesImpossibleToDisplay", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorTreesTooManyTrees() As String
            Get
                Return ResourceManager.GetString("ErrorTreesTooManyTrees", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorVelmelinClassNotCreated() As String
            Get
                Return ResourceManager.GetString("ErrorVelmelinClassNotCreated", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorVelmelinModsStringTooMuchLong() As String
            Get
                Return ResourceManager.GetString("ErrorVelmelinModsStringTooMuchLong", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorVelmelinNoPolygonCurrentTheme() As String
            Get
                Return ResourceManager.GetString("ErrorVelmelinNoPolygonCurrentTheme", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorVelmelinNotNoLegendDefined() As String
            Get
                Return ResourceManager.GetString("ErrorVelmelinNotNoLegendDefined", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorVelmelinSelectDifferentFile() As String
            Get
                Return ResourceManager.GetString("ErrorVelmelinSelectDifferentFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorVerticalOnly1and3() As String
            Get
                Return ResourceManager.GetString("ErrorVerticalOnly1and3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorWritingFile() As String
            Get
                Return ResourceManager.GetString("ErrorWritingFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorWritingRDE() As String
            Get
                Return ResourceManager.GetString("ErrorWritingRDE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorWrongCodePrefix() As String
            Get
                Return ResourceManager.GetString("ErrorWrongCodePrefix", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorWrongCodeSuffix() As String
            Get
                Return ResourceManager.GetString("ErrorWrongCodeSuffix", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorWrongParameters() As String
            Get
                Return ResourceManager.GetString("ErrorWrongParameters", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorYearsNotSet() As String
            Get
                Return ResourceManager.GetString("ErrorYearsNotSet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FilterCursor() As String
            Get
                Return ResourceManager.GetString("FilterCursor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FilterExportChanges() As String
            Get
                Return ResourceManager.GetString("FilterExportChanges", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FilterRaster() As String
            Get
                Return ResourceManager.GetString("FilterRaster", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FilterShapefile() As String
            Get
                Return ResourceManager.GetString("FilterShapefile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FilterShapeSelection() As String
            Get
                Return ResourceManager.GetString("FilterShapeSelection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FilterTXT() As String
            Get
                Return ResourceManager.GetString("FilterTXT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FilterVelmelinLegend() As String
            Get
                Return ResourceManager.GetString("FilterVelmelinLegend", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GoogleSegBorder() As String
            Get
                Return ResourceManager.GetString("GoogleSegBorder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GoogleSegBorderHelp() As String
            Get
                Return ResourceManager.GetString("GoogleSegBorderHelp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GoogleSegIntersect() As String
            Get
                Return ResourceManager.GetString("GoogleSegIntersect", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GoogleSegmentation() As String
            Get
                Return ResourceManager.GetString("GoogleSegmentation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GoogleSegMinPixel() As String
            Get
                Return ResourceManager.GetString("GoogleSegMinPixel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GoogleSegMinPixelHelp() As String
            Get
                Return ResourceManager.GetString("GoogleSegMinPixelHelp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GoogleSegMinPolArea() As String
            Get
                Return ResourceManager.GetString("GoogleSegMinPolArea", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GoogleSegMinPolAreaHelp() As String
            Get
                Return ResourceManager.GetString("GoogleSegMinPolAreaHelp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GoogleSegOver() As String
            Get
                Return ResourceManager.GetString("GoogleSegOver", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GoogleSegPost() As String
            Get
                Return ResourceManager.GetString("GoogleSegPost", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GoogleSegPre() As String
            Get
                Return ResourceManager.GetString("GoogleSegPre", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GoogleSegSmooth() As String
            Get
                Return ResourceManager.GetString("GoogleSegSmooth", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GoogleSegSmoothHelp() As String
            Get
                Return ResourceManager.GetString("GoogleSegSmoothHelp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GoogleSegStd() As String
            Get
                Return ResourceManager.GetString("GoogleSegStd", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GoogleSegStdHelp() As String
            Get
                Return ResourceManager.GetString("GoogleSegStdHelp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GoogleSegTopo() As String
            Get
                Return ResourceManager.GetString("GoogleSegTopo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GoogleSegUnder() As String
            Get
                Return ResourceManager.GetString("GoogleSegUnder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IconFRA() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("IconFRA", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property IconGeoVIS() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("IconGeoVIS", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property IconMADCAT() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("IconMADCAT", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property IconMAP() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("IconMAP", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property InfoActiveSettingUndefined() As String
            Get
                Return ResourceManager.GetString("InfoActiveSettingUndefined", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoActualInformationAre() As String
            Get
                Return ResourceManager.GetString("InfoActualInformationAre", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoAddToExistingPolyons() As String
            Get
                Return ResourceManager.GetString("InfoAddToExistingPolyons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoApplyChanges() As String
            Get
                Return ResourceManager.GetString("InfoApplyChanges", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoARCS() As String
            Get
                Return ResourceManager.GetString("InfoARCS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoAverageSize() As String
            Get
                Return ResourceManager.GetString("InfoAverageSize", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoBands() As String
            Get
                Return ResourceManager.GetString("InfoBands", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoBoundSelection() As String
            Get
                Return ResourceManager.GetString("InfoBoundSelection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoCellsize() As String
            Get
                Return ResourceManager.GetString("InfoCellsize", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoCheckExistsCentroids() As String
            Get
                Return ResourceManager.GetString("InfoCheckExistsCentroids", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoClassStructure() As String
            Get
                Return ResourceManager.GetString("InfoClassStructure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoCloseThisWindow() As String
            Get
                Return ResourceManager.GetString("InfoCloseThisWindow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoCodedTheme() As String
            Get
                Return ResourceManager.GetString("InfoCodedTheme", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoCodeWithVELMELIN() As String
            Get
                Return ResourceManager.GetString("InfoCodeWithVELMELIN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoCodingLegend() As String
            Get
                Return ResourceManager.GetString("InfoCodingLegend", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoCodingSettingUndefined() As String
            Get
                Return ResourceManager.GetString("InfoCodingSettingUndefined", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoColorDepth() As String
            Get
                Return ResourceManager.GetString("InfoColorDepth", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoCols() As String
            Get
                Return ResourceManager.GetString("InfoCols", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoCopyAllFeatures() As String
            Get
                Return ResourceManager.GetString("InfoCopyAllFeatures", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoCopySelectedFeatures() As String
            Get
                Return ResourceManager.GetString("InfoCopySelectedFeatures", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoCovDiamUseRealValue() As String
            Get
                Return ResourceManager.GetString("InfoCovDiamUseRealValue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoCoverHeight() As String
            Get
                Return ResourceManager.GetString("InfoCoverHeight", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoCoverIntervals() As String
            Get
                Return ResourceManager.GetString("InfoCoverIntervals", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoCoverPercentage() As String
            Get
                Return ResourceManager.GetString("InfoCoverPercentage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoCoverSettings() As String
            Get
                Return ResourceManager.GetString("InfoCoverSettings", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoCrownDiameter() As String
            Get
                Return ResourceManager.GetString("InfoCrownDiameter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoCSVcreated() As String
            Get
                Return ResourceManager.GetString("InfoCSVcreated", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoCURconfirmDelete() As String
            Get
                Return ResourceManager.GetString("InfoCURconfirmDelete", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoCurInsertID() As String
            Get
                Return ResourceManager.GetString("InfoCurInsertID", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoCurPolygonNotFound() As String
            Get
                Return ResourceManager.GetString("InfoCurPolygonNotFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoCurrentLayer() As String
            Get
                Return ResourceManager.GetString("InfoCurrentLayer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoCURundefined() As String
            Get
                Return ResourceManager.GetString("InfoCURundefined", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoCustom() As String
            Get
                Return ResourceManager.GetString("InfoCustom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoDataSaved() As String
            Get
                Return ResourceManager.GetString("InfoDataSaved", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoDEFAULT() As String
            Get
                Return ResourceManager.GetString("InfoDEFAULT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoDiameterIntervals() As String
            Get
                Return ResourceManager.GetString("InfoDiameterIntervals", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoDissolveSelectedPolygons() As String
            Get
                Return ResourceManager.GetString("InfoDissolveSelectedPolygons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoEditLegend() As String
            Get
                Return ResourceManager.GetString("InfoEditLegend", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoElapsedTime() As String
            Get
                Return ResourceManager.GetString("InfoElapsedTime", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoEmptyAttributeTable() As String
            Get
                Return ResourceManager.GetString("InfoEmptyAttributeTable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoExportChanges() As String
            Get
                Return ResourceManager.GetString("InfoExportChanges", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoExportChangesWrongExtension() As String
            Get
                Return ResourceManager.GetString("InfoExportChangesWrongExtension", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoExtendRoiToAllPolygons() As String
            Get
                Return ResourceManager.GetString("InfoExtendRoiToAllPolygons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoExtents() As String
            Get
                Return ResourceManager.GetString("InfoExtents", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoExtentsLoaded() As String
            Get
                Return ResourceManager.GetString("InfoExtentsLoaded", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoFeatureSelected() As String
            Get
                Return ResourceManager.GetString("InfoFeatureSelected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoFilename() As String
            Get
                Return ResourceManager.GetString("InfoFilename", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoFolder() As String
            Get
                Return ResourceManager.GetString("InfoFolder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoFRAlandCover() As String
            Get
                Return ResourceManager.GetString("InfoFRAlandCover", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoFRAlandUse() As String
            Get
                Return ResourceManager.GetString("InfoFRAlandUse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoFrom() As String
            Get
                Return ResourceManager.GetString("InfoFrom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoFullExtentsLoaded() As String
            Get
                Return ResourceManager.GetString("InfoFullExtentsLoaded", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoGroupName() As String
            Get
                Return ResourceManager.GetString("InfoGroupName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoHideButtons() As String
            Get
                Return ResourceManager.GetString("InfoHideButtons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoHistoryAskSaving() As String
            Get
                Return ResourceManager.GetString("InfoHistoryAskSaving", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoHistoryDeleted() As String
            Get
                Return ResourceManager.GetString("InfoHistoryDeleted", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoHistorySaved() As String
            Get
                Return ResourceManager.GetString("InfoHistorySaved", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoInformationAtSavingTime() As String
            Get
                Return ResourceManager.GetString("InfoInformationAtSavingTime", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoIntervalNumber() As String
            Get
                Return ResourceManager.GetString("InfoIntervalNumber", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoLandCoverDatabase() As String
            Get
                Return ResourceManager.GetString("InfoLandCoverDatabase", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoLandUseDatabase() As String
            Get
                Return ResourceManager.GetString("InfoLandUseDatabase", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoLegendStandardSingle() As String
            Get
                Return ResourceManager.GetString("InfoLegendStandardSingle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoLegendVelmelinMultiple() As String
            Get
                Return ResourceManager.GetString("InfoLegendVelmelinMultiple", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoLegendVelmelinSingle() As String
            Get
                Return ResourceManager.GetString("InfoLegendVelmelinSingle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoLoadingRaster() As String
            Get
                Return ResourceManager.GetString("InfoLoadingRaster", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoLoadingReferenceLayer() As String
            Get
                Return ResourceManager.GetString("InfoLoadingReferenceLayer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoLoadingSegmentation() As String
            Get
                Return ResourceManager.GetString("InfoLoadingSegmentation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoLoadLastProject() As String
            Get
                Return ResourceManager.GetString("InfoLoadLastProject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoMakingNewProject() As String
            Get
                Return ResourceManager.GetString("InfoMakingNewProject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoMeasuredArea() As String
            Get
                Return ResourceManager.GetString("InfoMeasuredArea", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoMeasuredDistance() As String
            Get
                Return ResourceManager.GetString("InfoMeasuredDistance", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoMeasuredPerimeter() As String
            Get
                Return ResourceManager.GetString("InfoMeasuredPerimeter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoMeasuredPolygon() As String
            Get
                Return ResourceManager.GetString("InfoMeasuredPolygon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoMeasuredRectangle() As String
            Get
                Return ResourceManager.GetString("InfoMeasuredRectangle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoMeasureMercatorFactor() As String
            Get
                Return ResourceManager.GetString("InfoMeasureMercatorFactor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoMostlyUsedClasses() As String
            Get
                Return ResourceManager.GetString("InfoMostlyUsedClasses", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoMoveAllFeatures() As String
            Get
                Return ResourceManager.GetString("InfoMoveAllFeatures", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoMoveSelectedFeatures() As String
            Get
                Return ResourceManager.GetString("InfoMoveSelectedFeatures", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoMultipleLegends() As String
            Get
                Return ResourceManager.GetString("InfoMultipleLegends", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoMultiplier() As String
            Get
                Return ResourceManager.GetString("InfoMultiplier", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoNormalizingAttribute() As String
            Get
                Return ResourceManager.GetString("InfoNormalizingAttribute", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoNoSelectedFeatures() As String
            Get
                Return ResourceManager.GetString("InfoNoSelectedFeatures", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoNotCheckExistsCentroids() As String
            Get
                Return ResourceManager.GetString("InfoNotCheckExistsCentroids", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoNoTraingAreas() As String
            Get
                Return ResourceManager.GetString("InfoNoTraingAreas", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoOperationCanceled() As String
            Get
                Return ResourceManager.GetString("InfoOperationCanceled", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoPOINTS() As String
            Get
                Return ResourceManager.GetString("InfoPOINTS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoPolygonArea() As String
            Get
                Return ResourceManager.GetString("InfoPolygonArea", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoPOLYGONS() As String
            Get
                Return ResourceManager.GetString("InfoPOLYGONS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoPortionLoadedInfo() As String
            Get
                Return ResourceManager.GetString("InfoPortionLoadedInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoPresetDelete() As String
            Get
                Return ResourceManager.GetString("InfoPresetDelete", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoProjectInitalized() As String
            Get
                Return ResourceManager.GetString("InfoProjectInitalized", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoProjectLoaded() As String
            Get
                Return ResourceManager.GetString("InfoProjectLoaded", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoProjectSaved() As String
            Get
                Return ResourceManager.GetString("InfoProjectSaved", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoRaster() As String
            Get
                Return ResourceManager.GetString("InfoRaster", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoRasterFilter() As String
            Get
                Return ResourceManager.GetString("InfoRasterFilter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoRecentlyUsedClasses() As String
            Get
                Return ResourceManager.GetString("InfoRecentlyUsedClasses", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoReclassFrom() As String
            Get
                Return ResourceManager.GetString("InfoReclassFrom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoReclassListRules() As String
            Get
                Return ResourceManager.GetString("InfoReclassListRules", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoReclassNumObj() As String
            Get
                Return ResourceManager.GetString("InfoReclassNumObj", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoReclassTo() As String
            Get
                Return ResourceManager.GetString("InfoReclassTo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoReferenceDate() As String
            Get
                Return ResourceManager.GetString("InfoReferenceDate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoReferenceSettingUndefined() As String
            Get
                Return ResourceManager.GetString("InfoReferenceSettingUndefined", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoReportChangeTrajectories() As String
            Get
                Return ResourceManager.GetString("InfoReportChangeTrajectories", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoResetAttributes() As String
            Get
                Return ResourceManager.GetString("InfoResetAttributes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoResetBuildActionsTree() As String
            Get
                Return ResourceManager.GetString("InfoResetBuildActionsTree", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoResetBuildMainToolbar() As String
            Get
                Return ResourceManager.GetString("InfoResetBuildMainToolbar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoResetBuildMenu() As String
            Get
                Return ResourceManager.GetString("InfoResetBuildMenu", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoResetDefineToolbars() As String
            Get
                Return ResourceManager.GetString("InfoResetDefineToolbars", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoResetNumFeatures() As String
            Get
                Return ResourceManager.GetString("InfoResetNumFeatures", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoResetPosition() As String
            Get
                Return ResourceManager.GetString("InfoResetPosition", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoResetSetSpecInterface() As String
            Get
                Return ResourceManager.GetString("InfoResetSetSpecInterface", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoResetSetXeditor() As String
            Get
                Return ResourceManager.GetString("InfoResetSetXeditor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoResetStartDefineTools() As String
            Get
                Return ResourceManager.GetString("InfoResetStartDefineTools", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoROIundefined() As String
            Get
                Return ResourceManager.GetString("InfoROIundefined", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoRows() As String
            Get
                Return ResourceManager.GetString("InfoRows", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoSaveChanges() As String
            Get
                Return ResourceManager.GetString("InfoSaveChanges", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoSaveHeight() As String
            Get
                Return ResourceManager.GetString("InfoSaveHeight", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoSaveModifications() As String
            Get
                Return ResourceManager.GetString("InfoSaveModifications", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoSaveObjectCoverPerc() As String
            Get
                Return ResourceManager.GetString("InfoSaveObjectCoverPerc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoSaveObjectSize() As String
            Get
                Return ResourceManager.GetString("InfoSaveObjectSize", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoSavingTime() As String
            Get
                Return ResourceManager.GetString("InfoSavingTime", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoSecond() As String
            Get
                Return ResourceManager.GetString("InfoSecond", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoSegmentationUpdate() As String
            Get
                Return ResourceManager.GetString("InfoSegmentationUpdate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoSelectAttribute() As String
            Get
                Return ResourceManager.GetString("InfoSelectAttribute", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoSelectBand() As String
            Get
                Return ResourceManager.GetString("InfoSelectBand", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoSelectChangedPolygons() As String
            Get
                Return ResourceManager.GetString("InfoSelectChangedPolygons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoSelectColorRamp() As String
            Get
                Return ResourceManager.GetString("InfoSelectColorRamp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoSelectedFeatures() As String
            Get
                Return ResourceManager.GetString("InfoSelectedFeatures", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoSelection() As String
            Get
                Return ResourceManager.GetString("InfoSelection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoSelectlayer() As String
            Get
                Return ResourceManager.GetString("InfoSelectlayer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoSelectSourceDirectory() As String
            Get
                Return ResourceManager.GetString("InfoSelectSourceDirectory", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoSetComparisonCriteria() As String
            Get
                Return ResourceManager.GetString("InfoSetComparisonCriteria", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoSettingLegend() As String
            Get
                Return ResourceManager.GetString("InfoSettingLegend", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoShortName() As String
            Get
                Return ResourceManager.GetString("InfoShortName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoSize() As String
            Get
                Return ResourceManager.GetString("InfoSize", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoSourceAttribute() As String
            Get
                Return ResourceManager.GetString("InfoSourceAttribute", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoStartInitApp() As String
            Get
                Return ResourceManager.GetString("InfoStartInitApp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoStartLoadProject() As String
            Get
                Return ResourceManager.GetString("InfoStartLoadProject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoStartNewProject() As String
            Get
                Return ResourceManager.GetString("InfoStartNewProject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoStartRetrieveInfo() As String
            Get
                Return ResourceManager.GetString("InfoStartRetrieveInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoStartStart() As String
            Get
                Return ResourceManager.GetString("InfoStartStart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoStopUnloading() As String
            Get
                Return ResourceManager.GetString("InfoStopUnloading", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoSymbBasePresets() As String
            Get
                Return ResourceManager.GetString("InfoSymbBasePresets", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoSymbOverPreset() As String
            Get
                Return ResourceManager.GetString("InfoSymbOverPreset", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoSymbPreset() As String
            Get
                Return ResourceManager.GetString("InfoSymbPreset", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoTargetAttribute() As String
            Get
                Return ResourceManager.GetString("InfoTargetAttribute", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoTargetTheme() As String
            Get
                Return ResourceManager.GetString("InfoTargetTheme", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoThickness() As String
            Get
                Return ResourceManager.GetString("InfoThickness", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoTipsClassStructure() As String
            Get
                Return ResourceManager.GetString("InfoTipsClassStructure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property infoTo() As String
            Get
                Return ResourceManager.GetString("infoTo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoTruePercentage() As String
            Get
                Return ResourceManager.GetString("InfoTruePercentage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoType() As String
            Get
                Return ResourceManager.GetString("InfoType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoUNDEFINED() As String
            Get
                Return ResourceManager.GetString("InfoUNDEFINED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoUsedditionalSymbology() As String
            Get
                Return ResourceManager.GetString("InfoUsedditionalSymbology", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoValueLower() As String
            Get
                Return ResourceManager.GetString("InfoValueLower", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoValueUpper() As String
            Get
                Return ResourceManager.GetString("InfoValueUpper", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoVelmelin3ClassAlreadyExisting() As String
            Get
                Return ResourceManager.GetString("InfoVelmelin3ClassAlreadyExisting", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoVelmelin3ClassCreated() As String
            Get
                Return ResourceManager.GetString("InfoVelmelin3ClassCreated", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoVelmelin3CreateNewClass() As String
            Get
                Return ResourceManager.GetString("InfoVelmelin3CreateNewClass", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoVelmelin3ModifyCurrentClass() As String
            Get
                Return ResourceManager.GetString("InfoVelmelin3ModifyCurrentClass", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoVelmelinClassChangeGroup() As String
            Get
                Return ResourceManager.GetString("InfoVelmelinClassChangeGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoVelmelinClassEdit() As String
            Get
                Return ResourceManager.GetString("InfoVelmelinClassEdit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoVelmelinClassNew() As String
            Get
                Return ResourceManager.GetString("InfoVelmelinClassNew", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoVelmelinDoYouWantToSaveLocally() As String
            Get
                Return ResourceManager.GetString("InfoVelmelinDoYouWantToSaveLocally", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoVelmelinDoYouWantToSimplifyLegend() As String
            Get
                Return ResourceManager.GetString("InfoVelmelinDoYouWantToSimplifyLegend", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoVelmelinFieldMODS() As String
            Get
                Return ResourceManager.GetString("InfoVelmelinFieldMODS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoVelmelinFormUnlinked() As String
            Get
                Return ResourceManager.GetString("InfoVelmelinFormUnlinked", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoVelmelinGroupDel() As String
            Get
                Return ResourceManager.GetString("InfoVelmelinGroupDel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoVelmelinGroupEdit() As String
            Get
                Return ResourceManager.GetString("InfoVelmelinGroupEdit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoVelmelinGroupNew() As String
            Get
                Return ResourceManager.GetString("InfoVelmelinGroupNew", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoVelmelinInsertRoot() As String
            Get
                Return ResourceManager.GetString("InfoVelmelinInsertRoot", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoVelmelinInsertUniqueCode() As String
            Get
                Return ResourceManager.GetString("InfoVelmelinInsertUniqueCode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoVelmelinMixedClasses() As String
            Get
                Return ResourceManager.GetString("InfoVelmelinMixedClasses", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoVelmelinOnlyUserDefinedLegend() As String
            Get
                Return ResourceManager.GetString("InfoVelmelinOnlyUserDefinedLegend", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoVelmelinTemplateClasses() As String
            Get
                Return ResourceManager.GetString("InfoVelmelinTemplateClasses", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoVelmelinTemplateDelete() As String
            Get
                Return ResourceManager.GetString("InfoVelmelinTemplateDelete", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoView0() As String
            Get
                Return ResourceManager.GetString("InfoView0", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoView1() As String
            Get
                Return ResourceManager.GetString("InfoView1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoView2() As String
            Get
                Return ResourceManager.GetString("InfoView2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoView3() As String
            Get
                Return ResourceManager.GetString("InfoView3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoWarning() As String
            Get
                Return ResourceManager.GetString("InfoWarning", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoWorkEnvironment() As String
            Get
                Return ResourceManager.GetString("InfoWorkEnvironment", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoXLScreated() As String
            Get
                Return ResourceManager.GetString("InfoXLScreated", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoYear() As String
            Get
                Return ResourceManager.GetString("InfoYear", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinkView() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("LinkView", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property MadCatChangeDetection() As String
            Get
                Return ResourceManager.GetString("MadCatChangeDetection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MadCatClassByObject() As String
            Get
                Return ResourceManager.GetString("MadCatClassByObject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MadCatClassByPixel() As String
            Get
                Return ResourceManager.GetString("MadCatClassByPixel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MadCatClassification() As String
            Get
                Return ResourceManager.GetString("MadCatClassification", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MadCatClusterPolygons() As String
            Get
                Return ResourceManager.GetString("MadCatClusterPolygons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MadCatCrossCorrelation() As String
            Get
                Return ResourceManager.GetString("MadCatCrossCorrelation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MadCatCrossCorrelationNoChangedPolygons() As String
            Get
                Return ResourceManager.GetString("MadCatCrossCorrelationNoChangedPolygons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MadCatCrossCorrelationSelectedChangedPolygons() As String
            Get
                Return ResourceManager.GetString("MadCatCrossCorrelationSelectedChangedPolygons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MadCatDissolve() As String
            Get
                Return ResourceManager.GetString("MadCatDissolve", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MadCatDotGrid() As String
            Get
                Return ResourceManager.GetString("MadCatDotGrid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MadCatDotGridToSegmentation() As String
            Get
                Return ResourceManager.GetString("MadCatDotGridToSegmentation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MadCatPatternRecognition() As String
            Get
                Return ResourceManager.GetString("MadCatPatternRecognition", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MadCatRaster2Polygons() As String
            Get
                Return ResourceManager.GetString("MadCatRaster2Polygons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MadCatSegmentation() As String
            Get
                Return ResourceManager.GetString("MadCatSegmentation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ManuApplications() As String
            Get
                Return ResourceManager.GetString("ManuApplications", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ManuApplicationsFRA() As String
            Get
                Return ResourceManager.GetString("ManuApplicationsFRA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ManuApplicationsGeoVIS() As String
            Get
                Return ResourceManager.GetString("ManuApplicationsGeoVIS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ManuApplicationsMAD() As String
            Get
                Return ResourceManager.GetString("ManuApplicationsMAD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ManuApplicationsMAP() As String
            Get
                Return ResourceManager.GetString("ManuApplicationsMAP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuEdit() As String
            Get
                Return ResourceManager.GetString("MenuEdit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuEditCopy() As String
            Get
                Return ResourceManager.GetString("MenuEditCopy", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuEditCut() As String
            Get
                Return ResourceManager.GetString("MenuEditCut", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuEditDefaultStatus() As String
            Get
                Return ResourceManager.GetString("MenuEditDefaultStatus", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuEditDelete() As String
            Get
                Return ResourceManager.GetString("MenuEditDelete", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuEditGoogleFind() As String
            Get
                Return ResourceManager.GetString("MenuEditGoogleFind", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuEditInvertSelection() As String
            Get
                Return ResourceManager.GetString("MenuEditInvertSelection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuEditPaste() As String
            Get
                Return ResourceManager.GetString("MenuEditPaste", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuEditRedo() As String
            Get
                Return ResourceManager.GetString("MenuEditRedo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuEditSelectAll() As String
            Get
                Return ResourceManager.GetString("MenuEditSelectAll", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuEditSelectArcs() As String
            Get
                Return ResourceManager.GetString("MenuEditSelectArcs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuEditSelectNone() As String
            Get
                Return ResourceManager.GetString("MenuEditSelectNone", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuEditSelectPoints() As String
            Get
                Return ResourceManager.GetString("MenuEditSelectPoints", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuEditSelectPolygons() As String
            Get
                Return ResourceManager.GetString("MenuEditSelectPolygons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuEditSelectPolygonsByBlindRubber() As String
            Get
                Return ResourceManager.GetString("MenuEditSelectPolygonsByBlindRubber", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuEditSelectPolygonsByPol() As String
            Get
                Return ResourceManager.GetString("MenuEditSelectPolygonsByPol", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuEditSelectPolygonsByRect() As String
            Get
                Return ResourceManager.GetString("MenuEditSelectPolygonsByRect", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuEditSelectPolygonsByRubber() As String
            Get
                Return ResourceManager.GetString("MenuEditSelectPolygonsByRubber", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuEditSelectPolygonsSlicing() As String
            Get
                Return ResourceManager.GetString("MenuEditSelectPolygonsSlicing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuEditUndo() As String
            Get
                Return ResourceManager.GetString("MenuEditUndo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuFile() As String
            Get
                Return ResourceManager.GetString("MenuFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuFileExit() As String
            Get
                Return ResourceManager.GetString("MenuFileExit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuFileHistory() As String
            Get
                Return ResourceManager.GetString("MenuFileHistory", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuFileNewProject() As String
            Get
                Return ResourceManager.GetString("MenuFileNewProject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuFileOpenProject() As String
            Get
                Return ResourceManager.GetString("MenuFileOpenProject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuFilePageSetup() As String
            Get
                Return ResourceManager.GetString("MenuFilePageSetup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuFilePrint() As String
            Get
                Return ResourceManager.GetString("MenuFilePrint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuFilePrinterSetup() As String
            Get
                Return ResourceManager.GetString("MenuFilePrinterSetup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuFilePrintPreview() As String
            Get
                Return ResourceManager.GetString("MenuFilePrintPreview", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuFileSaveAsProject() As String
            Get
                Return ResourceManager.GetString("MenuFileSaveAsProject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuFileSaveProject() As String
            Get
                Return ResourceManager.GetString("MenuFileSaveProject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuFRA() As String
            Get
                Return ResourceManager.GetString("MenuFRA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuHelp() As String
            Get
                Return ResourceManager.GetString("MenuHelp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuHelpAboutGeoVIS() As String
            Get
                Return ResourceManager.GetString("MenuHelpAboutGeoVIS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuHelpAfricoverWebSite() As String
            Get
                Return ResourceManager.GetString("MenuHelpAfricoverWebSite", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuHelpBralaRoWebSite() As String
            Get
                Return ResourceManager.GetString("MenuHelpBralaRoWebSite", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuHelpCheckUpgrade() As String
            Get
                Return ResourceManager.GetString("MenuHelpCheckUpgrade", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuHelpContents() As String
            Get
                Return ResourceManager.GetString("MenuHelpContents", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuHelpGeoVisWebSite() As String
            Get
                Return ResourceManager.GetString("MenuHelpGeoVisWebSite", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuHelpMacroReference() As String
            Get
                Return ResourceManager.GetString("MenuHelpMacroReference", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuHelpQuarivanWebSite() As String
            Get
                Return ResourceManager.GetString("MenuHelpQuarivanWebSite", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuHelpSegmentation() As String
            Get
                Return ResourceManager.GetString("MenuHelpSegmentation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuHelpStatisticalFormulas() As String
            Get
                Return ResourceManager.GetString("MenuHelpStatisticalFormulas", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolbarClipboard() As String
            Get
                Return ResourceManager.GetString("MenuToolbarClipboard", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolbarMeasure() As String
            Get
                Return ResourceManager.GetString("MenuToolbarMeasure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolbarSettings() As String
            Get
                Return ResourceManager.GetString("MenuToolbarSettings", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolbarSymbologyType() As String
            Get
                Return ResourceManager.GetString("MenuToolbarSymbologyType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolbarTable() As String
            Get
                Return ResourceManager.GetString("MenuToolbarTable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolbarWindows() As String
            Get
                Return ResourceManager.GetString("MenuToolbarWindows", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolEditVelmelinClassMods() As String
            Get
                Return ResourceManager.GetString("MenuToolEditVelmelinClassMods", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuTools() As String
            Get
                Return ResourceManager.GetString("MenuTools", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsActionsTree() As String
            Get
                Return ResourceManager.GetString("MenuToolsActionsTree", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsActivateExtraLayer() As String
            Get
                Return ResourceManager.GetString("MenuToolsActivateExtraLayer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsActivateMainLayer() As String
            Get
                Return ResourceManager.GetString("MenuToolsActivateMainLayer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsAddArcs() As String
            Get
                Return ResourceManager.GetString("MenuToolsAddArcs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsAddGcps() As String
            Get
                Return ResourceManager.GetString("MenuToolsAddGcps", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsAddLinks() As String
            Get
                Return ResourceManager.GetString("MenuToolsAddLinks", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsAddPoints() As String
            Get
                Return ResourceManager.GetString("MenuToolsAddPoints", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsAddPolygons() As String
            Get
                Return ResourceManager.GetString("MenuToolsAddPolygons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsBackgroundColor() As String
            Get
                Return ResourceManager.GetString("MenuToolsBackgroundColor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsBackupVelmelinSHO() As String
            Get
                Return ResourceManager.GetString("MenuToolsBackupVelmelinSHO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsCoordConv() As String
            Get
                Return ResourceManager.GetString("MenuToolsCoordConv", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsCoordRotate() As String
            Get
                Return ResourceManager.GetString("MenuToolsCoordRotate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsCoordTraslate() As String
            Get
                Return ResourceManager.GetString("MenuToolsCoordTraslate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsCustomizeMainToolbar() As String
            Get
                Return ResourceManager.GetString("MenuToolsCustomizeMainToolbar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsCustomizeUserDefinedToolbar() As String
            Get
                Return ResourceManager.GetString("MenuToolsCustomizeUserDefinedToolbar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsDefaultColors() As String
            Get
                Return ResourceManager.GetString("MenuToolsDefaultColors", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsDot2SegMinMixed() As String
            Get
                Return ResourceManager.GetString("MenuToolsDot2SegMinMixed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsDot2SegMinSingle() As String
            Get
                Return ResourceManager.GetString("MenuToolsDot2SegMinSingle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsDot2SegSettings() As String
            Get
                Return ResourceManager.GetString("MenuToolsDot2SegSettings", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsDrawingAndEditingOptions() As String
            Get
                Return ResourceManager.GetString("MenuToolsDrawingAndEditingOptions", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsGeneralInformation() As String
            Get
                Return ResourceManager.GetString("MenuToolsGeneralInformation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsGeneralSettings() As String
            Get
                Return ResourceManager.GetString("MenuToolsGeneralSettings", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsInterfaceSettings() As String
            Get
                Return ResourceManager.GetString("MenuToolsInterfaceSettings", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsLoadMainToolbarConfiguration() As String
            Get
                Return ResourceManager.GetString("MenuToolsLoadMainToolbarConfiguration", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsLoadQuarivanConfiguration() As String
            Get
                Return ResourceManager.GetString("MenuToolsLoadQuarivanConfiguration", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsLoadUserDefinedToolbarConfiguration() As String
            Get
                Return ResourceManager.GetString("MenuToolsLoadUserDefinedToolbarConfiguration", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsMacro() As String
            Get
                Return ResourceManager.GetString("MenuToolsMacro", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsMacroManager() As String
            Get
                Return ResourceManager.GetString("MenuToolsMacroManager", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsMacroStartStorage() As String
            Get
                Return ResourceManager.GetString("MenuToolsMacroStartStorage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsMacroStopStorage() As String
            Get
                Return ResourceManager.GetString("MenuToolsMacroStopStorage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsMagicWand() As String
            Get
                Return ResourceManager.GetString("MenuToolsMagicWand", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsMagicWandOptions() As String
            Get
                Return ResourceManager.GetString("MenuToolsMagicWandOptions", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsMainToolbar() As String
            Get
                Return ResourceManager.GetString("MenuToolsMainToolbar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsOptions() As String
            Get
                Return ResourceManager.GetString("MenuToolsOptions", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsProjectHistory() As String
            Get
                Return ResourceManager.GetString("MenuToolsProjectHistory", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsProjectOptions() As String
            Get
                Return ResourceManager.GetString("MenuToolsProjectOptions", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsProjectSettings() As String
            Get
                Return ResourceManager.GetString("MenuToolsProjectSettings", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsResetMainToolbar() As String
            Get
                Return ResourceManager.GetString("MenuToolsResetMainToolbar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsResetUserDefinedToolbar() As String
            Get
                Return ResourceManager.GetString("MenuToolsResetUserDefinedToolbar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsRestoreVelmelinSHO() As String
            Get
                Return ResourceManager.GetString("MenuToolsRestoreVelmelinSHO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsRubberSize() As String
            Get
                Return ResourceManager.GetString("MenuToolsRubberSize", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsSaveQuarivanConfiguration() As String
            Get
                Return ResourceManager.GetString("MenuToolsSaveQuarivanConfiguration", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsSelectionColor() As String
            Get
                Return ResourceManager.GetString("MenuToolsSelectionColor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsSelectionFilled() As String
            Get
                Return ResourceManager.GetString("MenuToolsSelectionFilled", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsSelectionOutline() As String
            Get
                Return ResourceManager.GetString("MenuToolsSelectionOutline", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsSelectionTransparent() As String
            Get
                Return ResourceManager.GetString("MenuToolsSelectionTransparent", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsSetOutlinedSymbology() As String
            Get
                Return ResourceManager.GetString("MenuToolsSetOutlinedSymbology", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsSetSolidFilledSymbology() As String
            Get
                Return ResourceManager.GetString("MenuToolsSetSolidFilledSymbology", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsSetTrasparentFilledSymbology() As String
            Get
                Return ResourceManager.GetString("MenuToolsSetTrasparentFilledSymbology", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsShowCrossBars() As String
            Get
                Return ResourceManager.GetString("MenuToolsShowCrossBars", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsShowHideVelmelinLegend() As String
            Get
                Return ResourceManager.GetString("MenuToolsShowHideVelmelinLegend", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsShowThemesWindow() As String
            Get
                Return ResourceManager.GetString("MenuToolsShowThemesWindow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsShowTooltipsAllWindows() As String
            Get
                Return ResourceManager.GetString("MenuToolsShowTooltipsAllWindows", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsShowTooltipsRaster() As String
            Get
                Return ResourceManager.GetString("MenuToolsShowTooltipsRaster", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsSpecificToolsSettings() As String
            Get
                Return ResourceManager.GetString("MenuToolsSpecificToolsSettings", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsToggleActionsTree() As String
            Get
                Return ResourceManager.GetString("MenuToolsToggleActionsTree", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsToggleActiveLayer() As String
            Get
                Return ResourceManager.GetString("MenuToolsToggleActiveLayer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsToggleArcs() As String
            Get
                Return ResourceManager.GetString("MenuToolsToggleArcs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsToggleExtraLayer() As String
            Get
                Return ResourceManager.GetString("MenuToolsToggleExtraLayer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsToggleFieldSamples() As String
            Get
                Return ResourceManager.GetString("MenuToolsToggleFieldSamples", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsToggleMainLayer() As String
            Get
                Return ResourceManager.GetString("MenuToolsToggleMainLayer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsTogglePoints() As String
            Get
                Return ResourceManager.GetString("MenuToolsTogglePoints", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsTogglePolygons() As String
            Get
                Return ResourceManager.GetString("MenuToolsTogglePolygons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsToggleRaster() As String
            Get
                Return ResourceManager.GetString("MenuToolsToggleRaster", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsToggleVelmelinLegend() As String
            Get
                Return ResourceManager.GetString("MenuToolsToggleVelmelinLegend", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsVisualizationAdvanced() As String
            Get
                Return ResourceManager.GetString("MenuToolsVisualizationAdvanced", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuToolsWindowsAlpha() As String
            Get
                Return ResourceManager.GetString("MenuToolsWindowsAlpha", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuView() As String
            Get
                Return ResourceManager.GetString("MenuView", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuViewGoogleAlpha() As String
            Get
                Return ResourceManager.GetString("MenuViewGoogleAlpha", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuViewGoogleHeavy() As String
            Get
                Return ResourceManager.GetString("MenuViewGoogleHeavy", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuViewGoogleLight() As String
            Get
                Return ResourceManager.GetString("MenuViewGoogleLight", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuViewGoogleMode() As String
            Get
                Return ResourceManager.GetString("MenuViewGoogleMode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuViewGoogleShow() As String
            Get
                Return ResourceManager.GetString("MenuViewGoogleShow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuViewGoogleSyncro() As String
            Get
                Return ResourceManager.GetString("MenuViewGoogleSyncro", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuViewPanViewOut() As String
            Get
                Return ResourceManager.GetString("MenuViewPanViewOut", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuViewRedrawScreen() As String
            Get
                Return ResourceManager.GetString("MenuViewRedrawScreen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuViewZoomAllExtents() As String
            Get
                Return ResourceManager.GetString("MenuViewZoomAllExtents", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuViewZoomAtScale() As String
            Get
                Return ResourceManager.GetString("MenuViewZoomAtScale", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuViewZoomInFromCenter() As String
            Get
                Return ResourceManager.GetString("MenuViewZoomInFromCenter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuViewZoomInOut() As String
            Get
                Return ResourceManager.GetString("MenuViewZoomInOut", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuViewZoomOutFromCenter() As String
            Get
                Return ResourceManager.GetString("MenuViewZoomOutFromCenter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuViewZoomPanE() As String
            Get
                Return ResourceManager.GetString("MenuViewZoomPanE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuViewZoomPanN() As String
            Get
                Return ResourceManager.GetString("MenuViewZoomPanN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuViewZoomPanS() As String
            Get
                Return ResourceManager.GetString("MenuViewZoomPanS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuViewZoomPanW() As String
            Get
                Return ResourceManager.GetString("MenuViewZoomPanW", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuViewZoomSelectedFeatures() As String
            Get
                Return ResourceManager.GetString("MenuViewZoomSelectedFeatures", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuViewZoomToArcs() As String
            Get
                Return ResourceManager.GetString("MenuViewZoomToArcs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuViewZoomToNextExtents() As String
            Get
                Return ResourceManager.GetString("MenuViewZoomToNextExtents", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuViewZoomToPoints() As String
            Get
                Return ResourceManager.GetString("MenuViewZoomToPoints", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuViewZoomToPolygons() As String
            Get
                Return ResourceManager.GetString("MenuViewZoomToPolygons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuViewZoomToPreviousExtents() As String
            Get
                Return ResourceManager.GetString("MenuViewZoomToPreviousExtents", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuViewZoomToRaster() As String
            Get
                Return ResourceManager.GetString("MenuViewZoomToRaster", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuViewZoomWindowOut() As String
            Get
                Return ResourceManager.GetString("MenuViewZoomWindowOut", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuWindow() As String
            Get
                Return ResourceManager.GetString("MenuWindow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuWindowFourWindows() As String
            Get
                Return ResourceManager.GetString("MenuWindowFourWindows", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuWindowTwoHorizontalWindows() As String
            Get
                Return ResourceManager.GetString("MenuWindowTwoHorizontalWindows", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuWindowTwoVerticalWindows() As String
            Get
                Return ResourceManager.GetString("MenuWindowTwoVerticalWindows", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuWindowUniqueWindow() As String
            Get
                Return ResourceManager.GetString("MenuWindowUniqueWindow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MoveFirst() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MoveFirst", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MoveLast() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MoveLast", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MoveNext() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MoveNext", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MovePrevious() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MovePrevious", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PaletteRandom() As String
            Get
                Return ResourceManager.GetString("PaletteRandom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PaletteRandomDark() As String
            Get
                Return ResourceManager.GetString("PaletteRandomDark", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PaletteRandomGray() As String
            Get
                Return ResourceManager.GetString("PaletteRandomGray", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PaletteRandomLight() As String
            Get
                Return ResourceManager.GetString("PaletteRandomLight", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PaletteRandomMedium() As String
            Get
                Return ResourceManager.GetString("PaletteRandomMedium", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Pan() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Pan", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property PanCur() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("PanCur", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property PreviousTools() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PreviousTools", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RubberEnlarge() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RubberEnlarge", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RubberReduce() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RubberReduce", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Save() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Save", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SaveAs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SaveAs", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ThemeMadCatClassifiedRaster() As String
            Get
                Return ResourceManager.GetString("ThemeMadCatClassifiedRaster", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ThemeMadCatExtraLayer() As String
            Get
                Return ResourceManager.GetString("ThemeMadCatExtraLayer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ThemeMadCatMainLayer() As String
            Get
                Return ResourceManager.GetString("ThemeMadCatMainLayer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ThemeMadCatSamplesLayer() As String
            Get
                Return ResourceManager.GetString("ThemeMadCatSamplesLayer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ThemeMadCatSegmentatedRaster() As String
            Get
                Return ResourceManager.GetString("ThemeMadCatSegmentatedRaster", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolActivateLayer() As String
            Get
                Return ResourceManager.GetString("ToolActivateLayer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolAddExistingLayer() As String
            Get
                Return ResourceManager.GetString("ToolAddExistingLayer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolAdvancedTools() As String
            Get
                Return ResourceManager.GetString("ToolAdvancedTools", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolBoundApply() As String
            Get
                Return ResourceManager.GetString("ToolBoundApply", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolBoundDoNotApply() As String
            Get
                Return ResourceManager.GetString("ToolBoundDoNotApply", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolBoundExamples() As String
            Get
                Return ResourceManager.GetString("ToolBoundExamples", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolBoundSelectCoded() As String
            Get
                Return ResourceManager.GetString("ToolBoundSelectCoded", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolBoundSelectionString() As String
            Get
                Return ResourceManager.GetString("ToolBoundSelectionString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolBoundSelectUnCoded() As String
            Get
                Return ResourceManager.GetString("ToolBoundSelectUnCoded", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolBoundShowWin() As String
            Get
                Return ResourceManager.GetString("ToolBoundShowWin", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolCodeBySampleMinArea() As String
            Get
                Return ResourceManager.GetString("ToolCodeBySampleMinArea", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolCodeBySampleNumber() As String
            Get
                Return ResourceManager.GetString("ToolCodeBySampleNumber", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolCodeBySamplePerc() As String
            Get
                Return ResourceManager.GetString("ToolCodeBySamplePerc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolCodeByTemplate() As String
            Get
                Return ResourceManager.GetString("ToolCodeByTemplate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolCodePolsByPols() As String
            Get
                Return ResourceManager.GetString("ToolCodePolsByPols", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolCopyTo() As String
            Get
                Return ResourceManager.GetString("ToolCopyTo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolDeleteLayer() As String
            Get
                Return ResourceManager.GetString("ToolDeleteLayer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolEditTxtReload() As String
            Get
                Return ResourceManager.GetString("ToolEditTxtReload", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolEditTxtSave() As String
            Get
                Return ResourceManager.GetString("ToolEditTxtSave", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolExportCSV() As String
            Get
                Return ResourceManager.GetString("ToolExportCSV", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolExportXLS() As String
            Get
                Return ResourceManager.GetString("ToolExportXLS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolFindFeaturesByValue() As String
            Get
                Return ResourceManager.GetString("ToolFindFeaturesByValue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolFRAhideChanges() As String
            Get
                Return ResourceManager.GetString("ToolFRAhideChanges", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolFraLandCoverSetting() As String
            Get
                Return ResourceManager.GetString("ToolFraLandCoverSetting", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolFRALandCoverToLandUse() As String
            Get
                Return ResourceManager.GetString("ToolFRALandCoverToLandUse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolFraLandUseSetting() As String
            Get
                Return ResourceManager.GetString("ToolFraLandUseSetting", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolFRAnewProject() As String
            Get
                Return ResourceManager.GetString("ToolFRAnewProject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolFRAnewProjectByFolder() As String
            Get
                Return ResourceManager.GetString("ToolFRAnewProjectByFolder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolFRAopenLandCoverAfricaLegend() As String
            Get
                Return ResourceManager.GetString("ToolFRAopenLandCoverAfricaLegend", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolFRAopenLandCoverLegend() As String
            Get
                Return ResourceManager.GetString("ToolFRAopenLandCoverLegend", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolFRAopenLandUseFullLegend() As String
            Get
                Return ResourceManager.GetString("ToolFRAopenLandUseFullLegend", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolFRAopenLandUseSimpleLegend() As String
            Get
                Return ResourceManager.GetString("ToolFRAopenLandUseSimpleLegend", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolFRAresetVelmelinLegend() As String
            Get
                Return ResourceManager.GetString("ToolFRAresetVelmelinLegend", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolFRAshowChanges() As String
            Get
                Return ResourceManager.GetString("ToolFRAshowChanges", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolFRAshowChangesForestLandUse() As String
            Get
                Return ResourceManager.GetString("ToolFRAshowChangesForestLandUse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolFRAshowChangesTreeCover() As String
            Get
                Return ResourceManager.GetString("ToolFRAshowChangesTreeCover", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolFRAshowLostForestLandUse() As String
            Get
                Return ResourceManager.GetString("ToolFRAshowLostForestLandUse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolFRAshowLostTreeCover() As String
            Get
                Return ResourceManager.GetString("ToolFRAshowLostTreeCover", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolFRAshowNewForestLandUse() As String
            Get
                Return ResourceManager.GetString("ToolFRAshowNewForestLandUse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolFRAshowNewTreeCover() As String
            Get
                Return ResourceManager.GetString("ToolFRAshowNewTreeCover", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolFRAstandardizeStructureLC() As String
            Get
                Return ResourceManager.GetString("ToolFRAstandardizeStructureLC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolFRAstandardizeStructureLU() As String
            Get
                Return ResourceManager.GetString("ToolFRAstandardizeStructureLU", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolFraTime1() As String
            Get
                Return ResourceManager.GetString("ToolFraTime1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolFraTime2() As String
            Get
                Return ResourceManager.GetString("ToolFraTime2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolGoggleExport() As String
            Get
                Return ResourceManager.GetString("ToolGoggleExport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolHideChanges() As String
            Get
                Return ResourceManager.GetString("ToolHideChanges", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolHighlightChanges() As String
            Get
                Return ResourceManager.GetString("ToolHighlightChanges", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolIdentifyFeatures() As String
            Get
                Return ResourceManager.GetString("ToolIdentifyFeatures", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolImportingAdditionalRaster() As String
            Get
                Return ResourceManager.GetString("ToolImportingAdditionalRaster", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolImportingArcs() As String
            Get
                Return ResourceManager.GetString("ToolImportingArcs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolImportingPoints() As String
            Get
                Return ResourceManager.GetString("ToolImportingPoints", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolImportingPolygons() As String
            Get
                Return ResourceManager.GetString("ToolImportingPolygons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolImportingRaDExTheme() As String
            Get
                Return ResourceManager.GetString("ToolImportingRaDExTheme", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolImportingRaster() As String
            Get
                Return ResourceManager.GetString("ToolImportingRaster", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolImportingRasterByBands() As String
            Get
                Return ResourceManager.GetString("ToolImportingRasterByBands", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolLegendCloseVELMELINStyleLegend() As String
            Get
                Return ResourceManager.GetString("ToolLegendCloseVELMELINStyleLegend", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolLegendCreateUserDefinedLegend() As String
            Get
                Return ResourceManager.GetString("ToolLegendCreateUserDefinedLegend", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolLegendCustomizeArcsSymbology() As String
            Get
                Return ResourceManager.GetString("ToolLegendCustomizeArcsSymbology", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolLegendCustomizePointsSymbology() As String
            Get
                Return ResourceManager.GetString("ToolLegendCustomizePointsSymbology", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolLegendCustomizePolygonsSymbology() As String
            Get
                Return ResourceManager.GetString("ToolLegendCustomizePolygonsSymbology", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolLegendEditVELMELINStyleLegend() As String
            Get
                Return ResourceManager.GetString("ToolLegendEditVELMELINStyleLegend", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolLegendLCCSsetting1() As String
            Get
                Return ResourceManager.GetString("ToolLegendLCCSsetting1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolLegendLCCSsetting2() As String
            Get
                Return ResourceManager.GetString("ToolLegendLCCSsetting2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolLegendLCCSsetting3() As String
            Get
                Return ResourceManager.GetString("ToolLegendLCCSsetting3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolLegendLCCSsetting4() As String
            Get
                Return ResourceManager.GetString("ToolLegendLCCSsetting4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolLegendOpenVELMELINStyleLegend() As String
            Get
                Return ResourceManager.GetString("ToolLegendOpenVELMELINStyleLegend", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolLegendSetLCCSchangeSymbology() As String
            Get
                Return ResourceManager.GetString("ToolLegendSetLCCSchangeSymbology", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolLegendToggleVELMELIN3legendEditing() As String
            Get
                Return ResourceManager.GetString("ToolLegendToggleVELMELIN3legendEditing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatAddTrainingArea() As String
            Get
                Return ResourceManager.GetString("ToolMadCatAddTrainingArea", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatChangeDetection() As String
            Get
                Return ResourceManager.GetString("ToolMadCatChangeDetection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatCodeBySubSample() As String
            Get
                Return ResourceManager.GetString("ToolMadCatCodeBySubSample", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatCodeByTemplate() As String
            Get
                Return ResourceManager.GetString("ToolMadCatCodeByTemplate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatCombineView0() As String
            Get
                Return ResourceManager.GetString("ToolMadCatCombineView0", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatCombineView1() As String
            Get
                Return ResourceManager.GetString("ToolMadCatCombineView1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatCombineView2() As String
            Get
                Return ResourceManager.GetString("ToolMadCatCombineView2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatCombineView3() As String
            Get
                Return ResourceManager.GetString("ToolMadCatCombineView3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatCombineViewLEFT() As String
            Get
                Return ResourceManager.GetString("ToolMadCatCombineViewLEFT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatCombineViewLOWER() As String
            Get
                Return ResourceManager.GetString("ToolMadCatCombineViewLOWER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatCombineViewRIGHT() As String
            Get
                Return ResourceManager.GetString("ToolMadCatCombineViewRIGHT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatCombineViewSINGLE() As String
            Get
                Return ResourceManager.GetString("ToolMadCatCombineViewSINGLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatCombineViewUPPER() As String
            Get
                Return ResourceManager.GetString("ToolMadCatCombineViewUPPER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatConvertRasterToPolygons() As String
            Get
                Return ResourceManager.GetString("ToolMadCatConvertRasterToPolygons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatCrossCorrelation() As String
            Get
                Return ResourceManager.GetString("ToolMadCatCrossCorrelation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatCURdelitem() As String
            Get
                Return ResourceManager.GetString("ToolMadCatCURdelitem", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatCURelimate() As String
            Get
                Return ResourceManager.GetString("ToolMadCatCURelimate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatCURfirst() As String
            Get
                Return ResourceManager.GetString("ToolMadCatCURfirst", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatCURlast() As String
            Get
                Return ResourceManager.GetString("ToolMadCatCURlast", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatCURload() As String
            Get
                Return ResourceManager.GetString("ToolMadCatCURload", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatCURnext() As String
            Get
                Return ResourceManager.GetString("ToolMadCatCURnext", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatCURprevious() As String
            Get
                Return ResourceManager.GetString("ToolMadCatCURprevious", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatCURsave() As String
            Get
                Return ResourceManager.GetString("ToolMadCatCURsave", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatCURshow() As String
            Get
                Return ResourceManager.GetString("ToolMadCatCURshow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatDot2Seg() As String
            Get
                Return ResourceManager.GetString("ToolMadCatDot2Seg", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatDotDelAll() As String
            Get
                Return ResourceManager.GetString("ToolMadCatDotDelAll", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatDotGrid() As String
            Get
                Return ResourceManager.GetString("ToolMadCatDotGrid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatDotToggle() As String
            Get
                Return ResourceManager.GetString("ToolMadCatDotToggle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatEditPolygons() As String
            Get
                Return ResourceManager.GetString("ToolMadCatEditPolygons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatEditSymbology() As String
            Get
                Return ResourceManager.GetString("ToolMadCatEditSymbology", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatEditSymbologyOver() As String
            Get
                Return ResourceManager.GetString("ToolMadCatEditSymbologyOver", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatExtraLayerDefineTable() As String
            Get
                Return ResourceManager.GetString("ToolMadCatExtraLayerDefineTable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatExtraLayerLoad() As String
            Get
                Return ResourceManager.GetString("ToolMadCatExtraLayerLoad", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatExtraLayerQueryTable() As String
            Get
                Return ResourceManager.GetString("ToolMadCatExtraLayerQueryTable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatExtraLayerSave() As String
            Get
                Return ResourceManager.GetString("ToolMadCatExtraLayerSave", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatExtraLayerSaveDots() As String
            Get
                Return ResourceManager.GetString("ToolMadCatExtraLayerSaveDots", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatExtraLayerShowTable() As String
            Get
                Return ResourceManager.GetString("ToolMadCatExtraLayerShowTable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatExtraLayerSymbology() As String
            Get
                Return ResourceManager.GetString("ToolMadCatExtraLayerSymbology", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatLoadRaster() As String
            Get
                Return ResourceManager.GetString("ToolMadCatLoadRaster", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatLoadRDE() As String
            Get
                Return ResourceManager.GetString("ToolMadCatLoadRDE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatPatternRecognition() As String
            Get
                Return ResourceManager.GetString("ToolMadCatPatternRecognition", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatPolygonsClassByObject() As String
            Get
                Return ResourceManager.GetString("ToolMadCatPolygonsClassByObject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatPolygonsClassByPixel() As String
            Get
                Return ResourceManager.GetString("ToolMadCatPolygonsClassByPixel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatpolygonsCluster() As String
            Get
                Return ResourceManager.GetString("ToolMadCatpolygonsCluster", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatpolygonsDissolve() As String
            Get
                Return ResourceManager.GetString("ToolMadCatpolygonsDissolve", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatRampSymbology() As String
            Get
                Return ResourceManager.GetString("ToolMadCatRampSymbology", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatRaster24to8() As String
            Get
                Return ResourceManager.GetString("ToolMadCatRaster24to8", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatRaster8to1() As String
            Get
                Return ResourceManager.GetString("ToolMadCatRaster8to1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatRaster8to24() As String
            Get
                Return ResourceManager.GetString("ToolMadCatRaster8to24", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatRasterAverage() As String
            Get
                Return ResourceManager.GetString("ToolMadCatRasterAverage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatRasterCalculate() As String
            Get
                Return ResourceManager.GetString("ToolMadCatRasterCalculate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatRasterCapture() As String
            Get
                Return ResourceManager.GetString("ToolMadCatRasterCapture", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatRasterClassify() As String
            Get
                Return ResourceManager.GetString("ToolMadCatRasterClassify", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatRasterClip() As String
            Get
                Return ResourceManager.GetString("ToolMadCatRasterClip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatRasterEdge() As String
            Get
                Return ResourceManager.GetString("ToolMadCatRasterEdge", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatRasterManager() As String
            Get
                Return ResourceManager.GetString("ToolMadCatRasterManager", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatRasterStretch() As String
            Get
                Return ResourceManager.GetString("ToolMadCatRasterStretch", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatRasterThin() As String
            Get
                Return ResourceManager.GetString("ToolMadCatRasterThin", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatRasterVirtualFilter() As String
            Get
                Return ResourceManager.GetString("ToolMadCatRasterVirtualFilter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatReferenceAdd() As String
            Get
                Return ResourceManager.GetString("ToolMadCatReferenceAdd", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatReferenceDel() As String
            Get
                Return ResourceManager.GetString("ToolMadCatReferenceDel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatReferenceManager() As String
            Get
                Return ResourceManager.GetString("ToolMadCatReferenceManager", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatReferenceMoveDown() As String
            Get
                Return ResourceManager.GetString("ToolMadCatReferenceMoveDown", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatReferenceMoveUp() As String
            Get
                Return ResourceManager.GetString("ToolMadCatReferenceMoveUp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatReferenceNoLayer() As String
            Get
                Return ResourceManager.GetString("ToolMadCatReferenceNoLayer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatReferenceSymbology() As String
            Get
                Return ResourceManager.GetString("ToolMadCatReferenceSymbology", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatROIelimate() As String
            Get
                Return ResourceManager.GetString("ToolMadCatROIelimate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatROIload() As String
            Get
                Return ResourceManager.GetString("ToolMadCatROIload", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatROIsave() As String
            Get
                Return ResourceManager.GetString("ToolMadCatROIsave", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatROIshow() As String
            Get
                Return ResourceManager.GetString("ToolMadCatROIshow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatSamplesDefineTable() As String
            Get
                Return ResourceManager.GetString("ToolMadCatSamplesDefineTable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatSamplesLoad() As String
            Get
                Return ResourceManager.GetString("ToolMadCatSamplesLoad", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatSamplesQueryTable() As String
            Get
                Return ResourceManager.GetString("ToolMadCatSamplesQueryTable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatSamplesSave() As String
            Get
                Return ResourceManager.GetString("ToolMadCatSamplesSave", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatSamplesShowTable() As String
            Get
                Return ResourceManager.GetString("ToolMadCatSamplesShowTable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatSamplesSymbology() As String
            Get
                Return ResourceManager.GetString("ToolMadCatSamplesSymbology", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatSegmentationAdditionalSymbology() As String
            Get
                Return ResourceManager.GetString("ToolMadCatSegmentationAdditionalSymbology", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatSegmentationDefineTable() As String
            Get
                Return ResourceManager.GetString("ToolMadCatSegmentationDefineTable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatSegmentationLoad() As String
            Get
                Return ResourceManager.GetString("ToolMadCatSegmentationLoad", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatSegmentationQueryTable() As String
            Get
                Return ResourceManager.GetString("ToolMadCatSegmentationQueryTable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatSegmentationSave() As String
            Get
                Return ResourceManager.GetString("ToolMadCatSegmentationSave", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatSegmentationShowTable() As String
            Get
                Return ResourceManager.GetString("ToolMadCatSegmentationShowTable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatSegmentationSymbology() As String
            Get
                Return ResourceManager.GetString("ToolMadCatSegmentationSymbology", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatSegmentGoogle() As String
            Get
                Return ResourceManager.GetString("ToolMadCatSegmentGoogle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatSegmentToRaster() As String
            Get
                Return ResourceManager.GetString("ToolMadCatSegmentToRaster", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatSmartLabeling() As String
            Get
                Return ResourceManager.GetString("ToolMadCatSmartLabeling", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatStrokedSymbology() As String
            Get
                Return ResourceManager.GetString("ToolMadCatStrokedSymbology", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatSymbologyApplication() As String
            Get
                Return ResourceManager.GetString("ToolMadCatSymbologyApplication", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatSymbologyDefault() As String
            Get
                Return ResourceManager.GetString("ToolMadCatSymbologyDefault", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatSymbologyUser() As String
            Get
                Return ResourceManager.GetString("ToolMadCatSymbologyUser", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatThemesManager() As String
            Get
                Return ResourceManager.GetString("ToolMadCatThemesManager", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatUniqueSymbology() As String
            Get
                Return ResourceManager.GetString("ToolMadCatUniqueSymbology", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMadCatVelmelinSymbology() As String
            Get
                Return ResourceManager.GetString("ToolMadCatVelmelinSymbology", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMeasureLinearDistance() As String
            Get
                Return ResourceManager.GetString("ToolMeasureLinearDistance", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMeasurePolygonArea() As String
            Get
                Return ResourceManager.GetString("ToolMeasurePolygonArea", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMeasureRectangleArea() As String
            Get
                Return ResourceManager.GetString("ToolMeasureRectangleArea", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMoveTo() As String
            Get
                Return ResourceManager.GetString("ToolMoveTo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolNewLayer() As String
            Get
                Return ResourceManager.GetString("ToolNewLayer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolOpenHelp() As String
            Get
                Return ResourceManager.GetString("ToolOpenHelp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolOpenNoteQUARIVAN() As String
            Get
                Return ResourceManager.GetString("ToolOpenNoteQUARIVAN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolOpenNoteUser() As String
            Get
                Return ResourceManager.GetString("ToolOpenNoteUser", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolPOLSaddVertex() As String
            Get
                Return ResourceManager.GetString("ToolPOLSaddVertex", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolPOLSdel() As String
            Get
                Return ResourceManager.GetString("ToolPOLSdel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolPOLSdelAll() As String
            Get
                Return ResourceManager.GetString("ToolPOLSdelAll", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolPOLSdelSmall() As String
            Get
                Return ResourceManager.GetString("ToolPOLSdelSmall", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolPOLSdelVertex() As String
            Get
                Return ResourceManager.GetString("ToolPOLSdelVertex", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolPOLSmerge() As String
            Get
                Return ResourceManager.GetString("ToolPOLSmerge", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolPOLSsplit() As String
            Get
                Return ResourceManager.GetString("ToolPOLSsplit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolPreviousTools() As String
            Get
                Return ResourceManager.GetString("ToolPreviousTools", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolProjExtraHide() As String
            Get
                Return ResourceManager.GetString("ToolProjExtraHide", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolProjExtraShow() As String
            Get
                Return ResourceManager.GetString("ToolProjExtraShow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolProjMainHide() As String
            Get
                Return ResourceManager.GetString("ToolProjMainHide", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolProjMainShow() As String
            Get
                Return ResourceManager.GetString("ToolProjMainShow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolProjSamplefieldsHide() As String
            Get
                Return ResourceManager.GetString("ToolProjSamplefieldsHide", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolProjSamplefieldsShow() As String
            Get
                Return ResourceManager.GetString("ToolProjSamplefieldsShow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolRoiInside() As String
            Get
                Return ResourceManager.GetString("ToolRoiInside", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolRoiOutside() As String
            Get
                Return ResourceManager.GetString("ToolRoiOutside", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolRoiPreserveInsidePolygons() As String
            Get
                Return ResourceManager.GetString("ToolRoiPreserveInsidePolygons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolRoiPreserveOutsidePolygons() As String
            Get
                Return ResourceManager.GetString("ToolRoiPreserveOutsidePolygons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolRoiWindow() As String
            Get
                Return ResourceManager.GetString("ToolRoiWindow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolTableEmpty() As String
            Get
                Return ResourceManager.GetString("ToolTableEmpty", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolTableReclass() As String
            Get
                Return ResourceManager.GetString("ToolTableReclass", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolTableShow() As String
            Get
                Return ResourceManager.GetString("ToolTableShow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolTopologyFix() As String
            Get
                Return ResourceManager.GetString("ToolTopologyFix", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolVelmelinChangePolygonsSettings() As String
            Get
                Return ResourceManager.GetString("ToolVelmelinChangePolygonsSettings", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolVelmelinCode() As String
            Get
                Return ResourceManager.GetString("ToolVelmelinCode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolVelmelinDiam() As String
            Get
                Return ResourceManager.GetString("ToolVelmelinDiam", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolVelmelinModifyClass() As String
            Get
                Return ResourceManager.GetString("ToolVelmelinModifyClass", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolVelmelinPerc() As String
            Get
                Return ResourceManager.GetString("ToolVelmelinPerc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolVelmelinSetAttrReference() As String
            Get
                Return ResourceManager.GetString("ToolVelmelinSetAttrReference", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolVelmelinSetRealDate() As String
            Get
                Return ResourceManager.GetString("ToolVelmelinSetRealDate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolVelmelinShowReportFRA() As String
            Get
                Return ResourceManager.GetString("ToolVelmelinShowReportFRA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolVelmelinShowReportLong() As String
            Get
                Return ResourceManager.GetString("ToolVelmelinShowReportLong", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolVelmelinShowReportShort() As String
            Get
                Return ResourceManager.GetString("ToolVelmelinShowReportShort", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolVelmelinUserLabel() As String
            Get
                Return ResourceManager.GetString("ToolVelmelinUserLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolVelmelinUseVelmelinCoding() As String
            Get
                Return ResourceManager.GetString("ToolVelmelinUseVelmelinCoding", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolWebBrowserEdit() As String
            Get
                Return ResourceManager.GetString("ToolWebBrowserEdit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolWebBrowserGoBack() As String
            Get
                Return ResourceManager.GetString("ToolWebBrowserGoBack", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolWebBrowserGoForward() As String
            Get
                Return ResourceManager.GetString("ToolWebBrowserGoForward", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolWebBrowserGoIndex() As String
            Get
                Return ResourceManager.GetString("ToolWebBrowserGoIndex", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolWindowSyncronizeCenter() As String
            Get
                Return ResourceManager.GetString("ToolWindowSyncronizeCenter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolWindowSyncronizeFull() As String
            Get
                Return ResourceManager.GetString("ToolWindowSyncronizeFull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolWindowSyncronizeMultipleWindows() As String
            Get
                Return ResourceManager.GetString("ToolWindowSyncronizeMultipleWindows", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolWindowSyncronizeNo() As String
            Get
                Return ResourceManager.GetString("ToolWindowSyncronizeNo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolZoomAll() As String
            Get
                Return ResourceManager.GetString("ToolZoomAll", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolZoomBack() As String
            Get
                Return ResourceManager.GetString("ToolZoomBack", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolZoomDinamic() As String
            Get
                Return ResourceManager.GetString("ToolZoomDinamic", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolZoomIn() As String
            Get
                Return ResourceManager.GetString("ToolZoomIn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolZoomInOut() As String
            Get
                Return ResourceManager.GetString("ToolZoomInOut", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolZoomNext() As String
            Get
                Return ResourceManager.GetString("ToolZoomNext", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolZoomOut() As String
            Get
                Return ResourceManager.GetString("ToolZoomOut", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolZoomPan() As String
            Get
                Return ResourceManager.GetString("ToolZoomPan", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolZoomRect() As String
            Get
                Return ResourceManager.GetString("ToolZoomRect", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UnlinkView() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("UnlinkView", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property VelmelinClassChangeGroup() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VelmelinClassChangeGroup", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property VelmelinClassDel() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VelmelinClassDel", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property VelmelinClassEdit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VelmelinClassEdit", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property VelmelinClassNew() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VelmelinClassNew", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property VelmelinGroupDel() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VelmelinGroupDel", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property VelmelinGroupEdit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VelmelinGroupEdit", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Zoom() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Zoom", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property ZoomInToolOut() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ZoomInToolOut", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZoomRect() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("ZoomRect", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property ZoomToolAll() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ZoomToolAll", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZoomToolDynamic() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ZoomToolDynamic", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZoomToolIn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ZoomToolIn", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZoomToolOut() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ZoomToolOut", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZoomToolPan() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ZoomToolPan", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZoomToolRect() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ZoomToolRect", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
