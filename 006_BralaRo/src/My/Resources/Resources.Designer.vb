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
    End Module
End Namespace
