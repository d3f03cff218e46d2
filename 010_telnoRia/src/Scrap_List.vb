' Keeps Scrap entities in memory, reorders them by one chosen field, and pairs Add and Remove with
' optional changes to the Scraps set on bsGlobals.AutomationDB. Each sort copies the items, sorts
' the copy and writes it back through SetList, so a comparison that throws leaves the list in its
' old order. Add and Remove change the in-memory list before the database set, then raise
' PropertyChanged with the literal names "add" and "Remove" rather than property names.
Option Strict On

Imports System.Linq
Imports System.ComponentModel
Imports System.Runtime.CompilerServices

Public Class Scrap_List
    Inherits clsBaseList(Of Scrap)
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Fills the new list from psList through SetList.
    ''' </summary>
    Public Sub New(psList As List(Of Scrap))

        Me.SetList = psList

    End Sub

    Public Sub New()


    End Sub

    Public Enum SortFields
        SCRAPID
        YDIM
        XDIM
        DESCRIPTION
        MATERIALCODE
        STOCKTYPE
        COST
    End Enum

    Public Sub Sortme(psSortedField As SortFields)
        ' Every branch sorts ascending with the field's own CompareTo, and List.Sort is not
        ' stable, so items with equal keys may change places. An enum value that matches no Case
        ' leaves the list untouched. An exception, such as a Description of Nothing on the left
        ' side, is reported through objErrorHandler and not rethrown.
        Try
            Select Case psSortedField
                Case SortFields.SCRAPID
                    Dim newlist = (From aItem In Me).ToList()
                    newlist.Sort(Function(x As Scrap,
                                           y As Scrap) x.ScrapID.CompareTo(y.ScrapID))
                    Me.SetList = newlist
                Case SortFields.XDIM
                    Dim newlist = (From aItem In Me).ToList()
                    newlist.Sort(Function(x As Scrap,
                                           y As Scrap) x.XDim.CompareTo(y.XDim))
                    Me.SetList = newlist
                Case SortFields.YDIM
                    Dim newlist = (From aItem In Me).ToList()
                    newlist.Sort(Function(x As Scrap,
                                           y As Scrap) x.YDim.CompareTo(y.YDim))
                    Me.SetList = newlist
                Case SortFields.DESCRIPTION
                    Dim newlist = (From aItem In Me).ToList()
                    newlist.Sort(Function(x As Scrap,
                                           y As Scrap) x.Description.CompareTo(y.Description))
                    Me.SetList = newlist
                Case SortFields.MATERIALCODE
                    Dim newlist = (From aItem In Me).ToList()
                    newlist.Sort(Function(x As Scrap,
                                           y As Scrap) x.MaterialCode.CompareTo(y.MaterialCode))
                    Me.SetList = newlist
                Case SortFields.STOCKTYPE
                    Dim newlist = (From aItem In Me).ToList()
                    newlist.Sort(Function(x As Scrap,
                                           y As Scrap) x.StockType.CompareTo(y.StockType))
                    Me.SetList = newlist
                Case SortFields.COST
                    Dim newlist = (From aItem In Me).ToList()
                    newlist.Sort(Function(x As Scrap,
                                           y As Scrap) x.Cost.CompareTo(y.Cost))
                    Me.SetList = newlist
            End Select
        Catch ex As Exception
            objErrorHandler.ReportAndLogError(objErrorHandler.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

    ''' <summary>
    ''' The item goes into memory first, so if the database Add throws, it stays in the list, no
    ''' PropertyChanged is raised, and the exception reaches the caller. The returned
    ''' clsReturnValueBase is a new instance with nothing set on it here.
    ''' </summary>
    Public Overloads Function Add(psEntity As Scrap, bAddToDB As Boolean) As clsReturnValueBase

        Dim sReturnValue As New clsReturnValueBase

        Call MyBase.Add(psEntity)

        If bAddToDB Then bsGlobals.AutomationDB.Scraps.Add(psEntity)

        NotifyPropertyChanged("add")

        Return sReturnValue
    End Function

    Public Overloads Function Retrieve(objGUID As Long) As Scrap

        ' Scans a ToList snapshot and returns the first item whose ScrapID equals objGUID, or the
        ' type's default when none matches.
        Return Me.ToList().Find(Function(x As Scrap) x.ScrapID = objGUID)

    End Function

    Public Event PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    Private Sub NotifyPropertyChanged(<CallerMemberName> Optional ByVal propertyName As String = Nothing)

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))

    End Sub

    Public Overloads Function Remove(objItem As Scrap, bDeleteFromDatabase As Boolean) As clsReturnValueBase

        Dim sReturnValue As New clsReturnValueBase

        ' The in-memory removal comes before the database step and stands even if that step fails.
        Items.Remove(objItem)

        ' Any exception from the database Remove is swallowed, so PropertyChanged still fires and
        ' the caller gets a new return value.
        Try
            If bDeleteFromDatabase Then bsGlobals.AutomationDB.Scraps.Remove(objItem)
        Catch ex As Exception

        End Try

        NotifyPropertyChanged("Remove")

        Return sReturnValue
    End Function
End Class
