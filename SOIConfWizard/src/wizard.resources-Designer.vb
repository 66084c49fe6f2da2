'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
 System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
Friend Class WizRes

    ''' <summary>
    ''' Cache for the lookup object that every string property reads through. It stays Nothing until
    ''' the first read of ResourceManager creates it, and is then reused for the life of the
    ''' process.
    ''' </summary>
    Private Shared resourceMan As Global.System.Resources.ResourceManager

    ''' <summary>
    ''' Culture passed to every GetString call below. While it is Nothing, ResourceManager resolves
    ''' each lookup against the calling thread's CurrentUICulture, so different threads can get
    ''' different languages until a culture is assigned here.
    ''' </summary>
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    ''' <summary>
    ''' Every member of the class is Shared, so an instance carries no state. Lookups go through the
    ''' class name, for example WizRes.button_next.
    ''' </summary>
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    Friend Sub New()
        MyBase.New()
    End Sub

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            ' The Nothing check has no lock. Concurrent first reads can each build a manager, and
            ' the later assignment replaces the earlier one. Both are built from the same base
            ' name and assembly, so they resolve the same resources.
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                ' The base name must match the manifest name of the embedded resources in this
                ' assembly, which is the root namespace plus the resource file name. If either is
                ' renamed without the other, the first GetString throws
                ' MissingManifestResourceException. Satellite assemblies for other cultures are
                ' probed relative to this same assembly.
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SOIConfWizard.WizRes", GetType(WizRes).Assembly)
                ' The shared field is set only once the manager is fully constructed. Another
                ' reader therefore never sees a partly built object through it.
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
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            ' Returns Nothing unless a culture has been assigned, which means thread-culture
            ' lookups are in effect.
            Return resourceCulture
        End Get
        Set(value As Global.System.Globalization.CultureInfo)
            ' Assigning here changes the culture for all later reads on all threads, because the
            ' field is Shared rather than per thread. For example, after setting it to fr-FR,
            ' button_next searches the fr-FR resources, then fr, then the neutral resources, and
            ' returns the first match. Setting it back to Nothing restores per-thread behaviour.
            resourceCulture = value
        End Set
    End Property

    ''' <summary>
    ''' Each property looks up its key afresh on every read; the returned string is not cached here.
    ''' The key text equals the property name, and the match is case-sensitive because IgnoreCase is
    ''' left at its default. A key absent from every culture in the fallback chain makes GetString
    ''' return Nothing, not an error.
    ''' </summary>
    Friend Shared ReadOnly Property button_close() As String
        Get
            Return ResourceManager.GetString("button_close", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property button_finish() As String
        Get
            Return ResourceManager.GetString("button_finish", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property button_later() As String
        Get
            Return ResourceManager.GetString("button_later", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property button_next() As String
        Get
            Return ResourceManager.GetString("button_next", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' The check_ and checkfail_ keys resolve the same way as the button_ group. Renaming a
    ''' property has no effect on the key, since the key is a separate string literal.
    ''' </summary>
    Friend Shared ReadOnly Property check_message() As String
        Get
            Return ResourceManager.GetString("check_message", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property check_pleasewait() As String
        Get
            Return ResourceManager.GetString("check_pleasewait", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property checkfail_message() As String
        Get
            Return ResourceManager.GetString("checkfail_message", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property checkfail_moreinfo() As String
        Get
            Return ResourceManager.GetString("checkfail_moreinfo", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property congrat_message() As String
        Get
            Return ResourceManager.GetString("congrat_message", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' The grid_details_ keys mostly pair by suffix with the grid_item_ keys further down:
    ''' docstruc, folderright, formauth, ie and soa. grid_details_ok has no grid_item_ counterpart
    ''' in this class.
    ''' </summary>
    Friend Shared ReadOnly Property grid_details_docstruc() As String
        Get
            Return ResourceManager.GetString("grid_details_docstruc", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property grid_details_folderright() As String
        Get
            Return ResourceManager.GetString("grid_details_folderright", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property grid_details_formauth() As String
        Get
            Return ResourceManager.GetString("grid_details_formauth", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property grid_details_ie() As String
        Get
            Return ResourceManager.GetString("grid_details_ie", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property grid_details_ok() As String
        Get
            Return ResourceManager.GetString("grid_details_ok", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property grid_details_soa() As String
        Get
            Return ResourceManager.GetString("grid_details_soa", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' These items use the same suffixes as the details entries above. Adding a pair means adding
    ''' both keys to the resource file and a property for each here.
    ''' </summary>
    Friend Shared ReadOnly Property grid_item_docstruc() As String
        Get
            Return ResourceManager.GetString("grid_item_docstruc", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property grid_item_folderright() As String
        Get
            Return ResourceManager.GetString("grid_item_folderright", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property grid_item_formauth() As String
        Get
            Return ResourceManager.GetString("grid_item_formauth", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property grid_item_ie() As String
        Get
            Return ResourceManager.GetString("grid_item_ie", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property grid_item_soa() As String
        Get
            Return ResourceManager.GetString("grid_item_soa", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' The header_ keys are independent lookups. Nothing in this class ties a header to a
    ''' particular group of other keys.
    ''' </summary>
    Friend Shared ReadOnly Property header_check() As String
        Get
            Return ResourceManager.GetString("header_check", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property header_congrat() As String
        Get
            Return ResourceManager.GetString("header_congrat", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property header_url() As String
        Get
            Return ResourceManager.GetString("header_url", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' later_ and sorry keys are plain lookups like the rest. Their values come entirely from the
    ''' resource file for the active culture.
    ''' </summary>
    Friend Shared ReadOnly Property later_content() As String
        Get
            Return ResourceManager.GetString("later_content", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property later_title() As String
        Get
            Return ResourceManager.GetString("later_title", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property sorry() As String
        Get
            Return ResourceManager.GetString("sorry", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property sorry_message() As String
        Get
            Return ResourceManager.GetString("sorry_message", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property url_error_username() As String
        Get
            Return ResourceManager.GetString("url_error_username", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' The key text is url_error_wedaddress, spelled exactly as in the property name. It must stay
    ''' identical to the entry in the resource file, or reads return Nothing.
    ''' </summary>
    Friend Shared ReadOnly Property url_error_wedaddress() As String
        Get
            Return ResourceManager.GetString("url_error_wedaddress", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' The url_ group is read the same way as the other groups. Each property holds one key and
    ''' returns one string.
    ''' </summary>
    Friend Shared ReadOnly Property url_example() As String
        Get
            Return ResourceManager.GetString("url_example", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property url_password() As String
        Get
            Return ResourceManager.GetString("url_password", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property url_rememberme() As String
        Get
            Return ResourceManager.GetString("url_rememberme", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property url_username() As String
        Get
            Return ResourceManager.GetString("url_username", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property url_webaddress() As String
        Get
            Return ResourceManager.GetString("url_webaddress", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' The welcome_ keys follow the same pattern as every property above: one GetString call with
    ''' the shared culture.
    ''' </summary>
    Friend Shared ReadOnly Property welcome_instruction() As String
        Get
            Return ResourceManager.GetString("welcome_instruction", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property welcome_thankyou() As String
        Get
            Return ResourceManager.GetString("welcome_thankyou", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' Last lookup in the class. It behaves like the others, including returning Nothing when its
    ''' key is missing.
    ''' </summary>
    Friend Shared ReadOnly Property wizard_title() As String
        Get
            Return ResourceManager.GetString("wizard_title", resourceCulture)
        End Get
    End Property
End Class
