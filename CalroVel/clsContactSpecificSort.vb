' Builds a sortable index over a contact collection, where each entry pairs a collection index and
' item id with a string sort value and the list is ordered by that string alone. Callers clear it
' with ClearSpecificSort, add entries with InsertSpecificSortData, then call FinishSpecificSort,
' which sorts and records in CountRelevant how many leading entries hold a real value rather than
' the 999 mark. GetDBIndex and GetSortIndex translate between 1-based sorted positions and
' collection indexes. While the list is empty they return their input, so callers see plain
' collection order.
Option Strict On
Option Explicit On 

Public Class clsContactSpecificSort
    Inherits ArrayList
    Private Class clsSortData
        Implements IComparable
        Private m_intDBCollectionIndex As Int32
        Private m_intItemID As Int32
        Private m_strSortValue As String
        Public Sub New(ByVal intDBCollectionIndex As Int32, ByVal intItemID As Int32, ByVal strSortValue As String)
            m_intDBCollectionIndex = intDBCollectionIndex
            m_intItemID = intItemID
            m_strSortValue = strSortValue
        End Sub
        ''' <summary>
        ''' Orders entries only by sort value using String.CompareTo, which is culture-sensitive;
        ''' entries with equal values keep no defined order because ArrayList.Sort is not stable.
        ''' </summary>
        Public Function CompareTo(ByVal obj As Object) As Int32 Implements IComparable.CompareTo
            If TypeOf obj Is clsSortData Then
                Dim csdTmp As clsSortData = DirectCast(obj, clsSortData)
                CompareTo = m_strSortValue.CompareTo(csdTmp.m_strSortValue)
            Else
                Throw New ArgumentException("object is not a clsSortData")
            End If
        End Function
        Public Property SortValue() As String
            Get
                SortValue = m_strSortValue
            End Get
            Set(ByVal value As String)
                m_strSortValue = value
            End Set
        End Property
        Public Property DBCollectionIndex() As Int32
            Get
                DBCollectionIndex = m_intDBCollectionIndex
            End Get
            Set(ByVal value As Int32)
                m_intDBCollectionIndex = value
            End Set
        End Property
        Public Property ItemID() As Int32
            Get
                ItemID = m_intItemID
            End Get
            Set(ByVal value As Int32)
                m_intItemID = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Converts the 1-based positions used by callers to the 0-based list index, and back again in
    ''' GetSortIndex.
    ''' </summary>
    Private Const cINDEXOFFSET As Int32 = 1
    ''' <summary>
    ''' Sort value for entries with no date; as the string "999" it sorts after every zero-padded
    ''' day count the code produces, all of which stay below 400.
    ''' </summary>
    Private Const cPOOMMINDATEMARK As Int32 = 999
    Private m_boShowPoomMinDateBirthday As Boolean = False
    ''' <summary>
    ''' 1-based position of the last entry whose value is not the 999 mark, set by
    ''' FinishSpecificSort; it is 0 after clearing or when every entry is marked.
    ''' </summary>
    Private m_intCountRelevant As Int32 = 0

    'Public Values
    '*************
    Public ReadOnly Property CountRelevant() As Int32
        Get
            CountRelevant = m_intCountRelevant
        End Get
    End Property
    Public Function CountEntry() As Int32
        CountEntry = Count
    End Function
    ''' <summary>
    ''' Maps a 1-based sorted position to the collection index stored there, so position 1 reads
    ''' list item 0. An empty list or an out-of-range position returns the input unchanged.
    ''' </summary>
    Public Function GetDBIndex(ByVal intShowIndexPara As Int32) As Int32
        Try
            If Count = 0 Then
                GetDBIndex = intShowIndexPara
            Else
                GetDBIndex = DirectCast(MyBase.Item(intShowIndexPara - cINDEXOFFSET), clsSortData).DBCollectionIndex
            End If
        Catch ex As Exception
            GetDBIndex = intShowIndexPara
        End Try
    End Function
    ''' <summary>
    ''' Searches linearly and returns the 1-based position of the entry holding the given collection
    ''' index, or 0 if none has it; an empty list returns the input unchanged.
    ''' </summary>
    Public Function GetSortIndex(ByVal intDBIndexPara As Int32) As Int32
        Dim intCount As Int32
        Try
            If Count = 0 Then
                GetSortIndex = intDBIndexPara
            Else
                For intCount = 0 To Count - 1
                    If DirectCast(MyBase.Item(intCount), clsSortData).DBCollectionIndex = intDBIndexPara Then
                        GetSortIndex = intCount + 1
                        Return GetSortIndex
                    End If
                Next
                GetSortIndex = 0
            End If
        Catch ex As Exception
            GetSortIndex = intDBIndexPara
        End Try
    End Function
    ''' <summary>
    ''' Only the exact string "[Birthday]" selects this sort; any other value gives False.
    ''' </summary>
    Public Function IsSpecificSort(ByVal strSortTyp As String) As Boolean
        Try
            Select Case strSortTyp
                Case "[Birthday]"
                    IsSpecificSort = True
                Case Else
                    IsSpecificSort = False
            End Select
        Catch ex As Exception
            IsSpecificSort = False
        End Try
    End Function
    Public Sub ClearSpecificSort()
        Clear()
        m_intCountRelevant = 0
    End Sub
    ''' <summary>
    ''' Sort must run first, because the CountRelevant scan walks back from the end and expects
    ''' marked entries to have gathered there.
    ''' </summary>
    Public Sub FinishSpecificSort()
        Sort()
        m_intCountRelevant = GetDBIndexLastBirthdayFromNowWithoutPoomMinDate()
    End Sub
    ''' <summary>
    ''' Appends without sorting, so FinishSpecificSort must follow the last insert before positions
    ''' are read. Always returns True.
    ''' </summary>
    Public Function InsertSpecificSortData(ByVal intDBCollectionIndex As Int32, ByVal intItemID As Int32, ByVal strSortValue As String) As Boolean
        Dim SSData As New clsSortData(intDBCollectionIndex, intItemID, strSortValue)
        Add(SSData)
        InsertSpecificSortData = True
    End Function
    ''' <summary>
    ''' While no sort is loaded, falls back to the caller's collection count, matching the
    ''' pass-through behaviour of GetDBIndex.
    ''' </summary>
    Public Function GetSortCount(ByVal intDBCount As Int32) As Int32
        If Count = 0 Then
            GetSortCount = intDBCount
        Else
            GetSortCount = Count
        End If
    End Function

    ''' <summary>
    ''' Returns the collection index of the entry with the smallest sort value, or 0 when the list
    ''' is empty.
    ''' </summary>
    Public Function GetDBIndexNextBirthdayFromNow() As Int32

        Try
            If Count = 0 Then
                GetDBIndexNextBirthdayFromNow = 0
            Else
                GetDBIndexNextBirthdayFromNow = (DirectCast(MyBase.Item(0), clsSortData)).DBCollectionIndex
            End If
        Catch ex As Exception
            GetDBIndexNextBirthdayFromNow = 0
        End Try
    End Function
    ''' <summary>
    ''' Returns a 1-based position, not a collection index: scanning from the end, it stops at the
    ''' first value that differs from "999". For sorted values 005, 120, 999, 999 it returns 2. With
    ''' the show flag set, every entry counts.
    ''' </summary>
    Public Function GetDBIndexLastBirthdayFromNowWithoutPoomMinDate() As Int32
        Dim intCount As Int32
        Dim strPoomMinDate As String

        Try
            If Count = 0 Then
                GetDBIndexLastBirthdayFromNowWithoutPoomMinDate = 0
            Else
                If m_boShowPoomMinDateBirthday Then
                    GetDBIndexLastBirthdayFromNowWithoutPoomMinDate = Count
                Else
                    strPoomMinDate = cPOOMMINDATEMARK.ToString
                    For intCount = Count - 1 To 0 Step -1
                        If String.Compare(DirectCast(MyBase.Item(intCount), clsSortData).SortValue, strPoomMinDate) <> 0 Then
                            GetDBIndexLastBirthdayFromNowWithoutPoomMinDate = intCount + 1
                            Return GetDBIndexLastBirthdayFromNowWithoutPoomMinDate
                        End If
                    Next
                    GetDBIndexLastBirthdayFromNowWithoutPoomMinDate = 0
                End If
            End If
        Catch ex As Exception
            GetDBIndexLastBirthdayFromNowWithoutPoomMinDate = 0
        End Try
    End Function

    ''' <summary>
    ''' Builds the sort value for a yyyyMMdd date by shifting today into that date's year and
    ''' subtracting, which gives the days until the month and day come round.
    ''' </summary>
    Public Function GetMonthAndDayDifferenceFromNow(ByVal strMonthAndDay As String) As String
        Try

            Dim dateMonthAndDay As Date
            Dim intSortValue As Int32
            Dim datespanToday As TimeSpan
            Dim dateNowTmp As Date

            ' Empty input yields the 999 mark, so undated contacts sort last.
            If strMonthAndDay.Length = 0 Then
                intSortValue = cPOOMMINDATEMARK
                GetMonthAndDayDifferenceFromNow = intSortValue.ToString
                Exit Function
            End If
            dateMonthAndDay = Date.ParseExact(strMonthAndDay, "yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            dateNowTmp = Date.Today
            dateNowTmp = dateNowTmp.AddYears(dateMonthAndDay.Year - dateNowTmp.Year)
            datespanToday = dateMonthAndDay.Subtract(dateNowTmp)

            intSortValue = datespanToday.Days 'number of days until next date
            ' Dates already passed are raised by 400, so 10 days ago becomes 390.
            If intSortValue < 0 Then intSortValue += 400 '366+30+4
            ' Values below 100 are padded to three digits so that string order matches numeric
            ' order: 5 gives "005", 42 gives "042", and 150 stays "150".
            If intSortValue >= 100 Then
                GetMonthAndDayDifferenceFromNow = intSortValue.ToString 'don't need zeros (only valid until next year)
            Else
                Dim sbTmp As New Text.StringBuilder
                If intSortValue < 10 Then
                    sbTmp.Append("00")
                Else
                    sbTmp.Append("0")
                End If
                sbTmp.Append(intSortValue.ToString)
                GetMonthAndDayDifferenceFromNow = sbTmp.ToString
            End If
            Exit Function
        Catch ex As Exception
            ' Text not in yyyyMMdd form lands here and returns "0", which sorts ahead of all
            ' padded values.
            GetMonthAndDayDifferenceFromNow = "0"
        End Try
    End Function
    ''' <summary>
    ''' Formats a date as MMDD with zero padding, so month 3 and day 7 give "0307"; on failure it
    ''' returns "0000".
    ''' </summary>
    Public Function GetMonthAndDay(ByVal MonthAndDay As Date) As String
        Dim sbTmp As Text.StringBuilder
        Try
            sbTmp = New Text.StringBuilder
            If MonthAndDay.Month < 10 Then sbTmp.Append("0")
            sbTmp.Append(MonthAndDay.Month.ToString)
            If MonthAndDay.Day < 10 Then sbTmp.Append("0")
            sbTmp.Append(MonthAndDay.Day.ToString)
            GetMonthAndDay = sbTmp.ToString
        Catch ex As Exception
            GetMonthAndDay = "0000"
        End Try
    End Function

    Private Function GetCurrentMonthAndDay() As String
        Dim strSortValue As String
        Dim datNow As Date

        strSortValue = ""
        datNow = Date.Today
        If datNow.Month < 10 Then strSortValue = "0"
        strSortValue += datNow.Month.ToString
        If datNow.Day < 10 Then strSortValue += "0"
        strSortValue += datNow.Day.ToString
        GetCurrentMonthAndDay = strSortValue
    End Function
    ''' <summary>
    ''' Typed add used by InsertSpecificSortData, so only clsSortData entries enter the list, which
    ''' the casts elsewhere rely on.
    ''' </summary>
    Private Sub Add(ByVal objclsSortData As clsSortData)
        MyBase.Add(objclsSortData)
    End Sub
    Private Shadows Function Item(ByVal index As Int32) As clsSortData
        Return DirectCast(MyBase.Item(index), clsSortData)
    End Function
    
End Class
