''' <summary>
''' The mask profiles, the active settings (which profiles are shown and edited, how they follow
''' each other, the sort), the favourites and the log, kept in the user folder.
''' </summary>
Public Class clsContactSettings

    ''' <summary>
    ''' Keeps one shared clsSettingsData in memory, which starts as the standard settings so it can
    ''' be read before Init_ContactMaskProfiles runs. That method replaces it with the saved file
    ''' through clsXMLContactUser. Profile positions are kept as text. ProfileFields turns a
    ''' position into the profile's field string and uses the first profile for text that is not a
    ''' number or is out of range. Every setter changes the shared object and then writes the whole
    ''' object to the settings file at once.
    ''' </summary>
    Public Const C_FILENAME_SETTINGS As String = "ContactSettings.xml"
    ''' <summary>
    ''' ActiveSetting_SortByFieldOrDisplayMask returns this marker in place of a bracketed field
    ''' name such as "[FileAs]" whenever SortByDisplayMasterMask is not 0.
    ''' </summary>
    Public Const C_SORTBYDISPLAYMASTERMASK As String = "[PRONTODISPLAY]"

    ''' <summary>A name and a field string ("23,33,31,25,29": FieldCode numbers, comma-separated).</summary>
    Public Class clsMaskProfile
        Public strMaskProfileName As String = ""
        Public strMaskProfileFields As String = ""

        Public Sub New()
        End Sub

        Public Sub New(ByVal strName As String, ByVal strFields As String)
            strMaskProfileName = strName
            strMaskProfileFields = strFields
        End Sub
    End Class

    Public Class clsFavoriteMaskSettings
        ''' <summary>
        ''' These are profile indexes held as text, the same as the active positions in
        ''' clsSettingsData. "0" is the first profile.
        ''' </summary>
        Public DisplayMasterMask_ProfilePosition As String = "0"
        Public DisplayDetailMask_ProfilePosition As String = "0"
        Public EditMask_ProfilePosition As String = "0"
        Public DisplayAndEditMaskParting As Integer = 1
    End Class

    ''' <summary>Starts without profiles, so that a settings file read back holds only its own.</summary>
    Public Class clsSettingsData
        Public MaskProfiles As New List(Of clsMaskProfile)
        ''' <summary>
        ''' ProfileFields parses this text. A number it cannot parse resolves to index 0.
        ''' </summary>
        Public DisplayMasterMaskProfilePosition As String = "0"
        Public DisplayDetailMaskProfilePosition As String = "0"
        Public EditMaskProfilePosition As String = "0"
        Public DisplayAndEditMaskParting As Integer = 1
        ''' <summary>
        ''' 0 sorts by SortFieldSelected. Any other value sorts by the master mask.
        ''' </summary>
        Public SortByDisplayMasterMask As Integer = 0
        Public SortFieldSelected As String = "[FileAs]"
        Public Favorites As New clsFavoriteMaskSettings
    End Class

    Private Shared m_Settings As clsSettingsData = StandardSettings()

    Public Shared intWriteLog As Integer = 0
    Public Shared objclsLog As New clsLogContacts

    ''' <summary>Loads the settings; with none saved (or a damaged file) the standard ones.</summary>
    Public Shared Sub Init_ContactMaskProfiles(ByVal objFormReader As Pronto.FormReader)
        m_Settings = clsXMLContactUser.ReadSettingsFile(Of clsSettingsData)(C_FILENAME_SETTINGS)
        ' A file read back with no profiles is treated like no file, because GetMaskProfile
        ' indexes the list. The standard settings put in place here are not written until some
        ' setter calls Write.
        If m_Settings Is Nothing OrElse m_Settings.MaskProfiles.Count = 0 Then m_Settings = StandardSettings()
    End Sub

    Private Shared Function StandardSettings() As clsSettingsData
        Dim objSettings As New clsSettingsData
        objSettings.MaskProfiles = clsXMLContactDef.StandardMaskProfiles()
        Return objSettings
    End Function

    ''' <summary>Puts the standard settings of clsXMLContactDef in place and saves them.</summary>
    Public Shared Sub SetAndWriteStandardSettings()
        ' This replaces the whole object, so positions, parting, sort and favourites go back to
        ' their defaults as well as the profiles.
        m_Settings = StandardSettings()
        Write()
    End Sub

    Private Shared Sub Write()
        ' The complete settings object is saved on every call. Each setter calls this, so no
        ' change waits for a later save.
        clsXMLContactUser.WriteSettingsFile(C_FILENAME_SETTINGS, m_Settings)
    End Sub

    Public Shared Function GetMaskProfilesCount() As Integer
        Return m_Settings.MaskProfiles.Count
    End Function

    ''' <summary>The profile at the position; a position out of range gives the first profile.</summary>
    Public Shared Function GetMaskProfile(ByVal intPosition As Integer) As clsMaskProfile
        ' With 3 profiles, positions 3 and -1 both give the profile at index 0.
        If intPosition < 0 OrElse intPosition >= m_Settings.MaskProfiles.Count Then intPosition = 0
        Return m_Settings.MaskProfiles(intPosition)
    End Function

    Private Shared Function ProfileFields(ByVal strPosition As String) As String
        Dim intPosition As Integer
        ' For example, "2" gives index 2 and "abc" gives index 0. GetMaskProfile then handles
        ' numbers out of range.
        If Not Integer.TryParse(strPosition, intPosition) Then intPosition = 0
        Return GetMaskProfile(intPosition).strMaskProfileFields
    End Function

    Public Shared ReadOnly Property ActiveSetting_DisplayMasterMaskProfilePosition As String
        Get
            Return m_Settings.DisplayMasterMaskProfilePosition
        End Get
    End Property

    Public Shared ReadOnly Property ActiveSetting_DisplayDetailMaskProfilePosition As String
        Get
            Return m_Settings.DisplayDetailMaskProfilePosition
        End Get
    End Property

    Public Shared ReadOnly Property ActiveSetting_EditMaskProfilePosition As String
        Get
            Return m_Settings.EditMaskProfilePosition
        End Get
    End Property

    Public Shared ReadOnly Property ActiveSetting_DisplayMasterMaskProfileFields As String
        Get
            Return ProfileFields(m_Settings.DisplayMasterMaskProfilePosition)
        End Get
    End Property

    Public Shared ReadOnly Property ActiveSetting_DisplayDetailMaskProfileFields As String
        Get
            Return ProfileFields(m_Settings.DisplayDetailMaskProfilePosition)
        End Get
    End Property

    Public Shared ReadOnly Property ActiveSetting_EditMaskProfileFields As String
        Get
            Return ProfileFields(m_Settings.EditMaskProfilePosition)
        End Get
    End Property

    Public Shared Sub SetAndWriteActiveSettingsDisplayMasterMaskProfile(ByVal intPosition As Integer)
        ' The position is stored without a range check. A number past the end stays in the file
        ' and only resolves to the first profile when ProfileFields reads it.
        m_Settings.DisplayMasterMaskProfilePosition = intPosition.ToString
        Write()
    End Sub

    Public Shared Sub SetAndWriteActiveSettingsDisplayDetailMaskProfile(ByVal intPosition As Integer)
        m_Settings.DisplayDetailMaskProfilePosition = intPosition.ToString
        Write()
    End Sub

    Public Shared Sub SetAndWriteActiveSettingsEditMaskProfile(ByVal intPosition As Integer)
        m_Settings.EditMaskProfilePosition = intPosition.ToString
        Write()
    End Sub

    ''' <summary>1: the detail mask follows the master mask, 2: detail and edit mask follow, other: only the master.</summary>
    Public Shared Property ActiveSetting_DisplayAndEditMaskParting As Integer
        Get
            Return m_Settings.DisplayAndEditMaskParting
        End Get
        Set(ByVal value As Integer)
            ' The value is stored as given. Values other than 1 and 2 are kept and mean that only
            ' the master mask is used.
            m_Settings.DisplayAndEditMaskParting = value
            Write()
        End Set
    End Property

    Public Shared Property ActiveSetting_SortByDisplayMasterMask As Integer
        Get
            Return m_Settings.SortByDisplayMasterMask
        End Get
        Set(ByVal value As Integer)
            m_Settings.SortByDisplayMasterMask = value
            Write()
        End Set
    End Property

    ''' <summary>The bracketed sort field, "[FileAs]" by default.</summary>
    Public Shared Property ActiveSetting_SortFieldSelected As String
        Get
            Return m_Settings.SortFieldSelected
        End Get
        Set(ByVal value As String)
            m_Settings.SortFieldSelected = value
            Write()
        End Set
    End Property

    Public Shared ReadOnly Property ActiveSetting_SortByFieldOrDisplayMask As String
        Get
            ' For example, SortByDisplayMasterMask = 1 returns "[PRONTODISPLAY]" even when
            ' SortFieldSelected holds "[FileAs]". With 0 it returns "[FileAs]".
            If m_Settings.SortByDisplayMasterMask <> 0 Then Return C_SORTBYDISPLAYMASTERMASK
            Return m_Settings.SortFieldSelected
        End Get
    End Property

    Public Shared ReadOnly Property FavoriteMaskSettingsData As clsFavoriteMaskSettings
        Get
            ' This returns the object held in the shared settings, not a copy. Changes made to it
            ' are saved only by the next Write that some setter triggers.
            Return m_Settings.Favorites
        End Get
    End Property

End Class
