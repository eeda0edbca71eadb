Imports System.Runtime.CompilerServices

Namespace App.Resources2
''' <summary>
''' The program's own texts. Each member answers the text that the project's string resources hold
''' under the member's own name.
''' </summary>
Public NotInheritable Class StringTable

    ''' <summary>
    ''' Lookup is called in this class only as Lookup() with no argument, so the compiler fills name
    ''' with the calling member's own name as a fixed string. The key is therefore set at compile
    ''' time: renaming a member, say BuyNowText to BuyNowLabel, changes the key it asks for. No
    ''' compile error follows, even when the resources hold no such key.
    ''' </summary>
    Private Shared Function Lookup(<CallerMemberName> Optional ByVal name As String = Nothing) As String
        ' GetString searches the thread's current UI culture first, then its parent cultures, then
        ' the neutral resources: with CurrentUICulture de-DE it tries de-DE, then de, then the
        ' neutral set. It answers Nothing when no set holds the key and matches keys
        ' case-sensitively by default. It throws InvalidOperationException when the resource under
        ' the key is not a string, and MissingManifestResourceException when no usable resources
        ' are found.
        Return My.Resources.ResourceManager.GetString(name)
    End Function

    ''' <summary>
    ''' Traced: BuyLiteText() calls Lookup(), which receives "BuyLiteText" as name and hands back
    ''' whatever GetString gives for that key, Nothing included, with no check and no default text.
    ''' </summary>
    Public Shared Function BuyLiteText() As String
        ' The call must stay without an argument. Lookup("Other") would make "Other" the key, and
        ' the member's own name would no longer matter.
        Return Lookup()
    End Function

    ''' <summary>
    ''' The text is read again on every call, and no field in this class keeps a copy. A change of
    ''' CurrentUICulture between two calls to the same member can therefore give two different
    ''' texts.
    ''' </summary>
    Public Shared Function BuyNowButtonName() As String
        Return Lookup()
    End Function

    ''' <summary>
    ''' When the key is absent the result is Nothing, not an empty string. A caller that reads
    ''' Length or calls a method on it fails with NullReferenceException in that case.
    ''' </summary>
    Public Shared Function BuyNowText() As String
        Return Lookup()
    End Function

    ''' <summary>
    ''' The digits belong to the key: this member asks for "CachedText25", and only a resource
    ''' stored under exactly that name answers it.
    ''' </summary>
    Public Shared Function CachedText25() As String
        Return Lookup()
    End Function

    ''' <summary>
    ''' Keys are compared as written, so a resource saved as "cachedtext41" does not answer this
    ''' member, and the call returns Nothing.
    ''' </summary>
    Public Shared Function CachedText41() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText43() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText50() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText55() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText58() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText60() As String
        Return Lookup()
    End Function

    ''' <summary>
    ''' Lookup has no Try, so any exception that GetString throws, such as
    ''' MissingManifestResourceException, reaches the caller of this member unchanged.
    ''' </summary>
    Public Shared Function CachedText63() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText64() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText65() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText71() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText75() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText86() As String
        Return Lookup()
    End Function

    ''' <summary>
    ''' Adding a member such as CachedText104 needs only the same one-line body. The new method's
    ''' name becomes its key, with no list or table to update.
    ''' </summary>
    Public Shared Function CachedText103() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText108() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText125() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText133() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText163() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText166() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText169() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText175() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText176() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText203() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText204() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText244() As String
        Return Lookup()
    End Function

    ''' <summary>
    ''' Each member is a Function, not a property, so every use such as StringTable.CachedText259()
    ''' runs a fresh lookup. A loop that needs the same text many times can keep the result in a
    ''' local variable.
    ''' </summary>
    Public Shared Function CachedText259() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText260() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText261() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText262() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText263() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText264() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText269() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText270() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText271() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText272() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText273() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText274() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText275() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText276() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText277() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText278() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText279() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText280() As String
        Return Lookup()
    End Function

    ''' <summary>
    ''' An overload of this member taking a parameter would reach Lookup with the same key, because
    ''' CallerMemberName gives the method's name, not its signature.
    ''' </summary>
    Public Shared Function CachedText281() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText282() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText283() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText284() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText285() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText286() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText287() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText288() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText289() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText290() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText291() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText292() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText293() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText294() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText295() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText296() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText297() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText298() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText299() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText300() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText301() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText302() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText303() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText304() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText305() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText306() As String
        Return Lookup()
    End Function

    ''' <summary>
    ''' If this body were moved into a lambda inside the member, the key would still be the
    ''' enclosing member's name, because CallerMemberName reports the member that holds the lambda.
    ''' </summary>
    Public Shared Function CachedText307() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText308() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText309() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText310() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText311() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText312() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText313() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText314() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText315() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText316() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText317() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText318() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText319() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText320() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText321() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText322() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText323() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText324() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText325() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText326() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText327() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText328() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText329() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText330() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText331() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText332() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText333() As String
        Return Lookup()
    End Function

    ''' <summary>
    ''' The member is Shared and the class holds no state of its own. The only object these calls
    ''' share is My.Resources.ResourceManager.
    ''' </summary>
    Public Shared Function CachedText334() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText335() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText336() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText337() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText338() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText339() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText340() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText341() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText342() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText343() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText344() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText345() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText346() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText347() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText348() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText349() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText350() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText351() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText352() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText353() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText354() As String
        Return Lookup()
    End Function

    ''' <summary>
    ''' Like every member here, this one is tied to its key only by its spelling. A search for
    ''' "CachedText356" finds both the method and its resource entry.
    ''' </summary>
    Public Shared Function CachedText356() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText357() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText358() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText359() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText360() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText361() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText362() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText363() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText364() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText365() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText366() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText367() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText368() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText369() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText370() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText371() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText372() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText373() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText374() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText375() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText376() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText377() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText378() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText379() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText380() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText381() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText382() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText383() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText384() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText385() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText386() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText387() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText388() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText389() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText390() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText391() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText392() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText393() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText394() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText395() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText396() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText397() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText398() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText399() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText400() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText401() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText402() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText403() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText404() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText405() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText406() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText407() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText408() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText409() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText410() As String
        Return Lookup()
    End Function

    ''' <summary>
    ''' Members are independent of one another: one key being absent makes only its own member
    ''' answer Nothing, and every other member is unaffected.
    ''' </summary>
    Public Shared Function CachedText534() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText536() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText577() As String
        Return Lookup()
    End Function

    Public Shared Function CachedText681() As String
        Return Lookup()
    End Function

    ''' <summary>
    ''' ContinueTrialButtonName and ContinueTrialText read two separate keys. Nothing here ties one
    ''' to the other or falls back from one to the other, so each must be present in the resources
    ''' on its own.
    ''' </summary>
    Public Shared Function ContinueTrialButtonName() As String
        Return Lookup()
    End Function

    Public Shared Function ContinueTrialText() As String
        Return Lookup()
    End Function

    ''' <summary>
    ''' FormName and FormTitle are likewise separate keys. A resource stored only under one of them
    ''' leaves the other member answering Nothing.
    ''' </summary>
    Public Shared Function FormName() As String
        Return Lookup()
    End Function

    Public Shared Function FormTitle() As String
        Return Lookup()
    End Function

    ''' <summary>
    ''' Despite its name this member takes no key from its caller. It passes the fixed key
    ''' "GetString784" through Lookup and does not forward an argument to ResourceManager.GetString.
    ''' </summary>
    Public Shared Function GetString784() As String
        Return Lookup()
    End Function

    Public Shared Function GetString785() As String
        Return Lookup()
    End Function

    Public Shared Function GetString786() As String
        Return Lookup()
    End Function

    Public Shared Function GetString787() As String
        Return Lookup()
    End Function

    Public Shared Function GetString788() As String
        Return Lookup()
    End Function

    Public Shared Function GetString789() As String
        Return Lookup()
    End Function

    Public Shared Function GetString790() As String
        Return Lookup()
    End Function

    Public Shared Function GetString791() As String
        Return Lookup()
    End Function

    Public Shared Function GetString792() As String
        Return Lookup()
    End Function

    Public Shared Function GetString793() As String
        Return Lookup()
    End Function

    Public Shared Function GetString794() As String
        Return Lookup()
    End Function

    Public Shared Function GetString795() As String
        Return Lookup()
    End Function

    Public Shared Function GetString796() As String
        Return Lookup()
    End Function

    Public Shared Function GetString797() As String
        Return Lookup()
    End Function

    Public Shared Function GetString798() As String
        Return Lookup()
    End Function

    Public Shared Function GetString799() As String
        Return Lookup()
    End Function

    Public Shared Function GetString800() As String
        Return Lookup()
    End Function

    Public Shared Function GetString801() As String
        Return Lookup()
    End Function

    Public Shared Function GetString802() As String
        Return Lookup()
    End Function

    Public Shared Function GetString803() As String
        Return Lookup()
    End Function

    Public Shared Function GetString804() As String
        Return Lookup()
    End Function

    Public Shared Function GetString805() As String
        Return Lookup()
    End Function

    Public Shared Function GetString806() As String
        Return Lookup()
    End Function

    Public Shared Function GetString807() As String
        Return Lookup()
    End Function

    Public Shared Function GetString808() As String
        Return Lookup()
    End Function

    Public Shared Function GetString809() As String
        Return Lookup()
    End Function

    Public Shared Function GetString810() As String
        Return Lookup()
    End Function

    Public Shared Function GetString812() As String
        Return Lookup()
    End Function

    ''' <summary>
    ''' The key is "GetString814" exactly. The numbers after GetString are part of the key, just as
    ''' they are for the CachedText members.
    ''' </summary>
    Public Shared Function GetString814() As String
        Return Lookup()
    End Function

    Public Shared Function GetString815() As String
        Return Lookup()
    End Function

    Public Shared Function GetString816() As String
        Return Lookup()
    End Function

    Public Shared Function GetString817() As String
        Return Lookup()
    End Function

    Public Shared Function GetString818() As String
        Return Lookup()
    End Function

    Public Shared Function GetString819() As String
        Return Lookup()
    End Function

    ''' <summary>
    ''' Only a text is read here; nothing in this member checks a license or any other state.
    ''' </summary>
    Public Shared Function LicenseValidText() As String
        Return Lookup()
    End Function

    ''' <summary>
    ''' The answer is a plain String that is neither parsed nor checked as an address. A caller that
    ''' opens it gets whatever text the resources hold, or Nothing when the key is absent.
    ''' </summary>
    Public Shared Function PurchaseUrl() As String
        Return Lookup()
    End Function

End Class
End Namespace
