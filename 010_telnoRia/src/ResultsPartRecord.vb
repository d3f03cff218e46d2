''' <summary>
''' Extends PartRecord with a total quantity and attached tool and time results, and builds itself
''' from a source PartRecord. Initialize assigns a new braced GUID, copies the source, rewrites
''' PassedPartName and computes TotalQty from the source quantity and either a parent quantity or
''' the job's part multiplier. The non-default constructor runs Initialize, and Copy carries these
''' additions to another record.
''' </summary>
Public Class ResultsPartRecord
    Inherits PartRecord


    Private _TotalQty As Integer = 0
    Private _ToolResults As New ToolResults
    Private _TimeResults As New TimeResults

    Property ToolResults() As ToolResults
        Get
            Return _ToolResults
        End Get
        Set(ByVal Value As ToolResults)
            _ToolResults = Value
        End Set
    End Property

    Property TimeResults() As TimeResults
        Get
            Return _TimeResults
        End Get
        Set(ByVal Value As TimeResults)
            _TimeResults = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as String over an Integer field, so a value such as "2.5" is rounded on store, and
    ''' non-numeric text raises InvalidCastException.
    ''' </summary>
    Public Property TotalQty() As String
        Get
            Return _TotalQty
        End Get
        Set(ByVal Value As String)
            _TotalQty = Value
        End Set
    End Property


#Region "Methods"
    Public Overloads Sub Initialize(ByRef jobRecord As JobRecord, ByVal newRecord As PartRecord,
                          Optional ByVal parentRecord As PartRecord = Nothing)
        ' Generates a new GUID on every call, so re-initializing an existing record changes its
        ' identity.
        MyBase.PartGUID = "{" & System.Guid.NewGuid.ToString & "}"
        MyBase.JobGUID = newRecord.JobGUID
        Me.Copy(newRecord)
        ' Runs after Copy, so it overrides whatever name Copy brought across. For example,
        ' "Bracket.01" becomes "BracketP01".
        PassedPartName = newRecord.PassedPartName.Replace(".", "P")

        If parentRecord IsNot Nothing Then
            ' Non-numeric quantities fall back to 1 in both branches, and the job multiplier is
            ' used only when there is no parent. For example, Qty 3 under a parent with Qty 4
            ' gives 12.
            If IsNumeric(newRecord.Qty) Then
                TotalQty = newRecord.Qty * parentRecord.Qty

            Else
                TotalQty = 1
            End If
        Else
            If (IsNumeric(newRecord.Qty)) Then
                If (jobRecord.IsPartMultiplierEnabled) Then
                    TotalQty = newRecord.Qty * jobRecord.PartMultiplier
                Else
                    TotalQty = newRecord.Qty
                End If
            Else
                TotalQty = 1
            End If
        End If

    End Sub

    Public Sub New()
    End Sub
    Public Sub New(ByRef jobRecord As JobRecord, ByVal newRecord As PartRecord,
                   Optional ByVal parentRecord As PartRecord = Nothing)
        MyBase.New()
        Initialize(jobRecord, newRecord, parentRecord)
    End Sub

    ''' <summary>
    ''' The integer quantity passes through the String property and back.
    ''' </summary>
    Public Overloads Sub Copy(ByVal copyPart As ResultsPartRecord)
        MyBase.Copy(copyPart)
        _TotalQty = copyPart.TotalQty

        _ToolResults = copyPart._ToolResults
        _TimeResults = copyPart._TimeResults
    End Sub


#End Region
End Class
