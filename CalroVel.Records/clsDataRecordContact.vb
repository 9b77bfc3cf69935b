Imports System.Globalization
Imports System.Xml.Serialization

''' <summary>
''' One contact: a String property per field of modGlobals.FieldCode, the two dates, the file-as
''' text and the record's identifier. MySerializer writes the *Intern members; XML files hold the
''' typed ones.
''' </summary>
Public Class clsDataRecordContact

    ''' <summary>
    ''' Both date converters use this pattern with the invariant culture, so 5 March 1980 is always
    ''' stored as "19800305", whatever the user's locale.
    ''' </summary>
    Private Const C_DATEFORMAT As String = "yyyyMMdd"

    Public Property ItemID As Integer
    Public Property Anniversary As Date
    Public Property Birthday As Date
    ''' <summary>
    ''' XML leaves this one out. XML carries the same text through FileAs, which reads and writes
    ''' this property.
    ''' </summary>
    <XmlIgnore()> Public Property FileAsIntern As String

    Public Property AssistantName As String
    Public Property AssistantTelephoneNumber As String
    Public Property Body As String
    Public Property Business2TelephoneNumber As String
    Public Property BusinessAddressCity As String
    Public Property BusinessAddressCountry As String
    Public Property BusinessAddressPostalCode As String
    Public Property BusinessAddressState As String
    Public Property BusinessAddressStreet As String
    Public Property BusinessFaxNumber As String
    Public Property BusinessTelephoneNumber As String
    Public Property CarTelephoneNumber As String
    Public Property Categories As String
    Public Property Children As String
    Public Property CompanyName As String
    Public Property Department As String
    Public Property Email1Address As String
    Public Property Email2Address As String
    Public Property Email3Address As String
    Public Property FirstName As String
    Public Property Home2TelephoneNumber As String
    Public Property HomeAddressCity As String
    Public Property HomeAddressCountry As String
    Public Property HomeAddressPostalCode As String
    Public Property HomeAddressState As String
    Public Property HomeAddressStreet As String
    Public Property HomeFaxNumber As String
    Public Property HomeTelephoneNumber As String
    Public Property JobTitle As String
    Public Property LastName As String
    Public Property MiddleName As String
    Public Property MobileTelephoneNumber As String
    Public Property OfficeLocation As String
    Public Property OtherAddressCity As String
    Public Property OtherAddressCountry As String
    Public Property OtherAddressPostalCode As String
    Public Property OtherAddressState As String
    Public Property OtherAddressStreet As String
    Public Property PagerNumber As String
    Public Property RadioTelephoneNumber As String
    Public Property Spouse As String
    Public Property Suffix As String
    Public Property Title As String
    Public Property WebPage As String

    ''' <summary>
    ''' FileAs has no storage of its own. It forwards to FileAsIntern, so the two names always hold
    ''' the same text.
    ''' </summary>
    Public Property FileAs As String
        Get
            Return FileAsIntern
        End Get
        Set(ByVal value As String)
            FileAsIntern = value
        End Set
    End Property

    ''' <summary>
    ''' The setter uses Integer.Parse, so Nothing, empty or non-numeric text throws instead of
    ''' giving 0. For example, "42" sets ItemID to 42, and an unset ItemID reads back as "0".
    ''' </summary>
    <XmlIgnore()> Public Property ItemIDInternString As String
        Get
            Return ItemID.ToString(CultureInfo.InvariantCulture)
        End Get
        Set(ByVal value As String)
            ItemID = Integer.Parse(value, CultureInfo.InvariantCulture)
        End Set
    End Property

    ''' <summary>
    ''' An unset date reads back as Nothing here, and writing Nothing or "" resets the date to the
    ''' default Date. An empty slot therefore survives a round trip.
    ''' </summary>
    <XmlIgnore()> Public Property AnniversaryInternString As String
        Get
            Return DateToString(Anniversary)
        End Get
        Set(ByVal value As String)
            Anniversary = StringToDate(value)
        End Set
    End Property

    <XmlIgnore()> Public Property BirthdayInternString As String
        Get
            Return DateToString(Birthday)
        End Get
        Set(ByVal value As String)
            Birthday = StringToDate(value)
        End Set
    End Property

    ''' <summary>A date not set (the default Date) has no text, so MySerializer leaves its slot out.</summary>
    Private Shared Function DateToString(ByVal TheDate As Date) As String
        ' In VB, comparing a Date with Nothing compares it with the default Date (midnight, 1
        ' January of year 1). That exact date is therefore also treated as unset.
        If TheDate = Nothing Then Return Nothing
        Return TheDate.ToString(C_DATEFORMAT, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Returns the same default Date that DateToString treats as unset, so empty text and an unset
    ''' date map onto each other.
    ''' </summary>
    Private Shared Function StringToDate(ByVal S As String) As Date
        If String.IsNullOrEmpty(S) Then Return Nothing
        ' ParseExact needs exactly eight digits in year, month, day order. Text such as
        ' "1980-03-05" throws a FormatException to the caller.
        Return Date.ParseExact(S, C_DATEFORMAT, CultureInfo.InvariantCulture)
    End Function

End Class
