Option Strict On
Option Explicit On

Imports System


'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
 Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
Friend Class KFU_Strings
    
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
    Friend Sub New()
        MyBase.New
    End Sub
    
    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("KAP_File_Utility.KFU_Strings", GetType(KFU_Strings).Assembly)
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
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Error.
    '''</summary>
    Friend Shared ReadOnly Property Msg_Error() As String
        Get
            Return ResourceManager.GetString("Msg_Error", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to 5.
    '''</summary>
    Friend Shared ReadOnly Property Str_Error() As String
        Get
            Return ResourceManager.GetString("Str_Error", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to The side %n is corrupted!.
    '''</summary>
    Friend Shared ReadOnly Property String1() As String
        Get
            Return ResourceManager.GetString("String1", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Reading images pixel information failed! KAP will maybe corrupted!.
    '''</summary>
    Friend Shared ReadOnly Property String10() As String
        Get
            Return ResourceManager.GetString("String10", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Failed!.
    '''</summary>
    Friend Shared ReadOnly Property String11() As String
        Get
            Return ResourceManager.GetString("String11", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Unknown file type!.
    '''</summary>
    Friend Shared ReadOnly Property String12() As String
        Get
            Return ResourceManager.GetString("String12", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Working directory is created! (MagicChart).
    '''</summary>
    Friend Shared ReadOnly Property String13() As String
        Get
            Return ResourceManager.GetString("String13", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to %n source MagicChart file(s) is found.
    '''</summary>
    Friend Shared ReadOnly Property String14() As String
        Get
            Return ResourceManager.GetString("String14", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to BSB file, %n header line(s) removed.
    '''</summary>
    Friend Shared ReadOnly Property String15() As String
        Get
            Return ResourceManager.GetString("String15", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Convert file MagicChart %i to PNG %o.
    '''</summary>
    Friend Shared ReadOnly Property String16() As String
        Get
            Return ResourceManager.GetString("String16", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Creating BSB file failed! Can&apos;t find &apos;%s&apos;. Did you forgot to set the source path?.
    '''</summary>
    Friend Shared ReadOnly Property String17() As String
        Get
            Return ResourceManager.GetString("String17", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to &lt;br&gt;Creating BSB file failed! Can&apos;t find &apos;%s&apos;. Did you forgot to set the source path?&lt;br&gt;.
    '''</summary>
    Friend Shared ReadOnly Property String18() As String
        Get
            Return ResourceManager.GetString("String18", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to CreateKAP function doesn&apos;t work yet.
    '''</summary>
    Friend Shared ReadOnly Property String19() As String
        Get
            Return ResourceManager.GetString("String19", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Reading command file failed! KAP will corrupted.
    '''</summary>
    Friend Shared ReadOnly Property String2() As String
        Get
            Return ResourceManager.GetString("String2", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to %n Complete.
    '''</summary>
    Friend Shared ReadOnly Property String20() As String
        Get
            Return ResourceManager.GetString("String20", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to BSB file, is correctly formatted.
    '''</summary>
    Friend Shared ReadOnly Property String21() As String
        Get
            Return ResourceManager.GetString("String21", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Create KAP file. Can&apos;t find &apos;%s&apos; KFU. is not a complete KAP package in the source directory!.
    '''</summary>
    Friend Shared ReadOnly Property String22() As String
        Get
            Return ResourceManager.GetString("String22", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to &lt;br&gt;Create KAP file. Can&apos;t find &apos;%s&apos; KFU. is not a complete KAP package in the source directory!&lt;br&gt;.
    '''</summary>
    Friend Shared ReadOnly Property String23() As String
        Get
            Return ResourceManager.GetString("String23", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Duplicates found in PlyPoints region.
    '''</summary>
    Friend Shared ReadOnly Property String24() As String
        Get
            Return ResourceManager.GetString("String24", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to &lt;br&gt;Duplicates found in PlyPoints region.
    '''</summary>
    Friend Shared ReadOnly Property String25() As String
        Get
            Return ResourceManager.GetString("String25", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to No KAP file is found.
    '''</summary>
    Friend Shared ReadOnly Property String26() As String
        Get
            Return ResourceManager.GetString("String26", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Number of complete KAP in the KAP directory: %i.
    '''</summary>
    Friend Shared ReadOnly Property String27() As String
        Get
            Return ResourceManager.GetString("String27", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to New KAP file created.
    '''</summary>
    Friend Shared ReadOnly Property String28() As String
        Get
            Return ResourceManager.GetString("String28", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Final position (%i) doesn&apos;t match with the sum of file sizes (%r).
    '''</summary>
    Friend Shared ReadOnly Property String29() As String
        Get
            Return ResourceManager.GetString("String29", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to KAP file is already splited.
    '''</summary>
    Friend Shared ReadOnly Property String3() As String
        Get
            Return ResourceManager.GetString("String3", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to &lt;br&gt;Final position (%i) doesn&apos;t match with the sum of file sizes (%r)&lt;br&gt; The KAP file seems to be incomplete&lt;br&gt; The KAP will be saved in &apos;%s&apos;.
    '''</summary>
    Friend Shared ReadOnly Property String30() As String
        Get
            Return ResourceManager.GetString("String30", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to &lt;br&gt;Convertion of the CKP file to BSB finished with %nb%.
    '''</summary>
    Friend Shared ReadOnly Property String31() As String
        Get
            Return ResourceManager.GetString("String31", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to 	&lt;br&gt; - Copy BSB file.
    '''</summary>
    Friend Shared ReadOnly Property String32() As String
        Get
            Return ResourceManager.GetString("String32", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to &lt;br&gt; - Check Soundings.
    '''</summary>
    Friend Shared ReadOnly Property String33() As String
        Get
            Return ResourceManager.GetString("String33", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to today.
    '''</summary>
    Friend Shared ReadOnly Property String34() As String
        Get
            Return ResourceManager.GetString("String34", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to &lt;br&gt; - Create OZ file.
    '''</summary>
    Friend Shared ReadOnly Property String35() As String
        Get
            Return ResourceManager.GetString("String35", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to &lt;br&gt; - Check BSB information.
    '''</summary>
    Friend Shared ReadOnly Property String36() As String
        Get
            Return ResourceManager.GetString("String36", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Image side already converted!.
    '''</summary>
    Friend Shared ReadOnly Property String37() As String
        Get
            Return ResourceManager.GetString("String37", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Convertion of the BSB file to CKP finished with %nb%.
    '''</summary>
    Friend Shared ReadOnly Property String38() As String
        Get
            Return ResourceManager.GetString("String38", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Convert the image to TIF format.
    '''</summary>
    Friend Shared ReadOnly Property String39() As String
        Get
            Return ResourceManager.GetString("String39", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Convert the image %n to BSB (CKP) format.
    '''</summary>
    Friend Shared ReadOnly Property String4() As String
        Get
            Return ResourceManager.GetString("String4", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Convert the BSB image to PNG format.
    '''</summary>
    Friend Shared ReadOnly Property String40() As String
        Get
            Return ResourceManager.GetString("String40", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to &lt;br&gt;Convert the image %n to BSB (CKP) format.
    '''</summary>
    Friend Shared ReadOnly Property String5() As String
        Get
            Return ResourceManager.GetString("String5", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Release is not writable (extra folder).
    '''</summary>
    Friend Shared ReadOnly Property String6() As String
        Get
            Return ResourceManager.GetString("String6", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Edition is not writable (extra folder).
    '''</summary>
    Friend Shared ReadOnly Property String7() As String
        Get
            Return ResourceManager.GetString("String7", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Chart is not writable (extra folder).
    '''</summary>
    Friend Shared ReadOnly Property String8() As String
        Get
            Return ResourceManager.GetString("String8", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to All pixels are read!.
    '''</summary>
    Friend Shared ReadOnly Property String9() As String
        Get
            Return ResourceManager.GetString("String9", resourceCulture)
        End Get
    End Property
End Class
