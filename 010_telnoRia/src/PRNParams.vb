' Holds print parameters as a tree: a PRNParams holds jobs, each job holds parts, and each part
' carries a part record, label texts and tag variables. The Format methods walk that tree and push
' it into an IFormatter as nested lists, opening each list with StartList and closing it with
' EndList, so the receiver sees jobs, then parts, then tag variables. The position of every
' AddData call is that field's slot in the output record, so the order must stay in step with
' whatever reads it. Option Compare Text makes every string comparison here case-insensitive,
' including the label marker test and the empty-material checks.
Option Compare Text
Imports System.Runtime.Serialization

<System.Serializable()>
<DataContract()>
Public Class PRNParams

    ''' <summary>
    ''' Flag stored with the parameters; the Format method below does not read it, so the caller has
    ''' to choose the manual-origin layout.
    ''' </summary>
    Private _isManualOriginJob As Boolean
    Public Property isManualOriginJob As Boolean
        Get
            Return _isManualOriginJob
        End Get
        Set(ByVal value As Boolean)
            _isManualOriginJob = value
        End Set
    End Property
    ''' <summary>
    ''' Sixteen free-text master label slots, stored and returned unchanged; nothing in this class
    ''' writes them to the formatter.
    ''' </summary>
    Private _Masterlabel1 As String
    Public Property Masterlabel1() As String
        Get
            Return _Masterlabel1
        End Get
        Set(ByVal value As String)
            _Masterlabel1 = value
        End Set
    End Property

    Private _Masterlabel2 As String
    Public Property Masterlabel2() As String
        Get
            Return _Masterlabel2
        End Get
        Set(ByVal value As String)
            _Masterlabel2 = value
        End Set
    End Property

    Private _Masterlabel3 As String
    Public Property Masterlabel3() As String
        Get
            Return _Masterlabel3
        End Get
        Set(ByVal value As String)
            _Masterlabel3 = value
        End Set
    End Property

    Private _Masterlabel4 As String
    Public Property Masterlabel4() As String
        Get
            Return _Masterlabel4
        End Get
        Set(ByVal value As String)
            _Masterlabel4 = value
        End Set
    End Property

    Private _Masterlabel5 As String
    Public Property Masterlabel5() As String
        Get
            Return _Masterlabel5
        End Get
        Set(ByVal value As String)
            _Masterlabel5 = value
        End Set
    End Property

    Private _Masterlabel6 As String
    Public Property Masterlabel6() As String
        Get
            Return _Masterlabel6
        End Get
        Set(ByVal value As String)
            _Masterlabel6 = value
        End Set
    End Property

    Private _Masterlabel7 As String
    Public Property Masterlabel7() As String
        Get
            Return _Masterlabel7
        End Get
        Set(ByVal value As String)
            _Masterlabel7 = value
        End Set
    End Property

    Private _Masterlabel8 As String
    Public Property Masterlabel8() As String
        Get
            Return _Masterlabel8
        End Get
        Set(ByVal value As String)
            _Masterlabel8 = value
        End Set
    End Property

    Private _Masterlabel9 As String
    Public Property Masterlabel9() As String
        Get
            Return _Masterlabel9
        End Get
        Set(ByVal value As String)
            _Masterlabel9 = value
        End Set
    End Property

    Private _Masterlabel10 As String
    Public Property Masterlabel10() As String
        Get
            Return _Masterlabel10
        End Get
        Set(ByVal value As String)
            _Masterlabel10 = value
        End Set
    End Property

    Private _Masterlabel11 As String
    Public Property Masterlabel11() As String
        Get
            Return _Masterlabel11
        End Get
        Set(ByVal value As String)
            _Masterlabel11 = value
        End Set
    End Property

    Private _Masterlabel12 As String
    Public Property Masterlabel12() As String
        Get
            Return _Masterlabel12
        End Get
        Set(ByVal value As String)
            _Masterlabel12 = value
        End Set
    End Property

    Private _Masterlabel13 As String
    Public Property Masterlabel13() As String
        Get
            Return _Masterlabel13
        End Get
        Set(ByVal value As String)
            _Masterlabel13 = value
        End Set
    End Property

    Private _Masterlabel14 As String
    Public Property Masterlabel14() As String
        Get
            Return _Masterlabel14
        End Get
        Set(ByVal value As String)
            _Masterlabel14 = value
        End Set
    End Property

    Private _Masterlabel15 As String
    Public Property Masterlabel15() As String
        Get
            Return _Masterlabel15
        End Get
        Set(ByVal value As String)
            _Masterlabel15 = value
        End Set
    End Property

    Private _Masterlabel16 As String
    Public Property Masterlabel16() As String
        Get
            Return _Masterlabel16
        End Get
        Set(ByVal value As String)
            _Masterlabel16 = value
        End Set
    End Property
    Private _SDFolder As String
    Public Property SDFolder() As String
        Get
            Return _SDFolder
        End Get
        Set(ByVal value As String)
            _SDFolder = value
        End Set
    End Property
    ''' <summary>
    ''' Starts as an empty list, so Format writes nothing and GetPartCount returns 0 on a fresh
    ''' instance; assigning Nothing through the setter makes both throw when they enumerate it.
    ''' </summary>
    Private _jobList As New List(Of PRNParamsJobData)
    Public Property JobList() As List(Of PRNParamsJobData)
        Get
            Return _jobList
        End Get
        Set(ByVal value As List(Of PRNParamsJobData))
            _jobList = value
        End Set
    End Property
    Private Const numVariablesOutput As Integer = 54

    ''' <summary>
    ''' Writes one list per job, with no list around them all. Inside each job list it writes one
    ''' list per part, holding 53 scalar values followed by a nested list of tag variables. It
    ''' repeats the per-part field order of PRNParamsPartData.Format rather than calling it, so a
    ''' change to the record layout has to be made in both places. Unlike that method, it fills the
    ''' tag list with Name=Formula entries and takes the filler multiplier from the job itself.
    ''' </summary>
    Public Sub Format(ByVal formatEngine As IFormatter)
        'format ParamsData
        For Each job As PRNParamsJobData In JobList
            formatEngine.StartList()
            For Each ppData As PRNParamsPartData In job.PartList
                formatEngine.StartList()

                ' Flag written as text: 1 when ShapeDone is exactly 2, otherwise 0, so ShapeDone
                ' values of 1 and 3 both give 0.
                Dim shapeDoneQtySame As Integer
                If ppData.ShapeDone = 2 Then
                    shapeDoneQtySame = 1
                Else
                    shapeDoneQtySame = 0
                End If
                formatEngine.AddData(ppData.PartName)

                ' VB string equality treats Nothing as equal to an empty string, so an
                ' AlternateMaterial of Nothing also falls back to the part record's material; the
                ' chosen name is kept and written again near the end of the record.
                Dim material As String
                If ppData.AlternateMaterial = "" Then
                    ' partRecord must be set before formatting, because every field read from it
                    ' throws if it is Nothing.
                    formatEngine.AddData(ppData.partRecord.PartMaterial)
                    material = ppData.partRecord.PartMaterial
                Else
                    formatEngine.AddData(ppData.AlternateMaterial)
                    material = ppData.AlternateMaterial
                End If
                formatEngine.AddData(ppData.partRecord.XDim)
                formatEngine.AddData(ppData.partRecord.YDim)
                formatEngine.AddData(ppData.partRecord.ZDim)
                formatEngine.AddData(ppData.PartQty)
                formatEngine.AddData(ppData.partRecord.Description)
                formatEngine.AddData(BooleanConverter.ConvertToString(ppData.partRecord.IgnorePanel))
                formatEngine.AddData(ppData.Backside)
                formatEngine.AddData(ppData.LabelInfo1)
                formatEngine.AddData(ppData.LabelInfo2)
                formatEngine.AddData(ppData.LabelInfo3)
                formatEngine.AddData(ppData.LabelInfo4)
                formatEngine.AddData(ppData.VarCount)
                formatEngine.AddData(ppData.DoitPrim)
                formatEngine.AddData(ppData.DoitSec)
                formatEngine.AddData(ppData.KnwDwgPrim)
                formatEngine.AddData(ppData.KnwDwgSec)
                formatEngine.AddData(ppData.PostPrim)
                formatEngine.AddData(ppData.PostSec)
                formatEngine.AddData(BooleanConverter.ConvertToString(ppData.partRecord.RotatePart))
                ' GetValueOrDefault writes the type's default, such as 0 for a number, when no
                ' angle is stored, so this slot is never left out.
                formatEngine.AddData(ppData.partRecord.RotateAngle.GetValueOrDefault())
                ' Every dot in the concatenated name becomes the letter P; for example, A.12.B
                ' becomes AP12PB.
                formatEngine.AddData(Replace(ppData.ConcatPartName, ".", "P"))
                formatEngine.AddData(ppData.partRecord.PartGUID)
                formatEngine.AddData(BooleanConverter.ConvertToString(ppData.partRecord.StartPointLong))
                formatEngine.AddData(ppData.CNCFileNameNest)
                formatEngine.AddData(CStr(ppData.ShapeDone))
                formatEngine.AddData(CStr(shapeDoneQtySame))
                formatEngine.AddData(ppData.LabelInfo5)
                formatEngine.AddData(ppData.LabelInfo6)
                formatEngine.AddData(ppData.LabelInfo7)
                formatEngine.AddData(ppData.LabelInfo8)
                ' Derived from label 2 and label 6 at output time instead of being stored; see
                ' CheckforLabelMultiplier for the cases.
                formatEngine.AddData(ppData.CheckforLabelMultiplier(ppData.LabelInfo2, ppData.LabelInfo6))

                formatEngine.AddData(ppData.NestRotation)
                ' Filler quantity scaled by the job's multiplier and sent as text; for example,
                ' FillerQty 2 in a job with PartMultiplier 3 gives 6.
                formatEngine.AddData(CStr(ppData.partRecord.FillerQty * job.PartMultiplier))
                formatEngine.AddData(ppData.partRecord.OpenCartControlKey)
                formatEngine.AddData(ppData.Mirror) 'Flipped Grain for Regular Parts
                formatEngine.AddData(ppData.partRecord.MirrorType)
                ' Second copy of the material name, the same value written in slot 2.
                formatEngine.AddData(material)
                ' Each cluster value becomes an empty string when it is DBNull or Nothing; IIf
                ' evaluates both branches, which here only reads the property again. The result
                ' goes to AddData as an Object, whereas PRNParamsPartData.Format converts it with
                ' ToString first.
                formatEngine.AddData(IIf(IsDBNull(ppData.partRecord.ClusterName) Or
                                         IsNothing(ppData.partRecord.ClusterName), "", ppData.partRecord.ClusterName))
                formatEngine.AddData(IIf(IsDBNull(ppData.partRecord.ClusterLocationPoint) Or
                                         IsNothing(ppData.partRecord.ClusterLocationPoint), "", ppData.partRecord.ClusterLocationPoint))
                formatEngine.AddData(IIf(IsDBNull(ppData.partRecord.ClusterNormalVector) Or
                                         IsNothing(ppData.partRecord.ClusterNormalVector), "", ppData.partRecord.ClusterNormalVector))
                formatEngine.AddData(IIf(IsDBNull(ppData.partRecord.ClusterRotation) Or
                                         IsNothing(ppData.partRecord.ClusterRotation), "", ppData.partRecord.ClusterRotation))
                formatEngine.AddData(ppData.VeneerMatch)
                formatEngine.AddData(ppData.partRecord.PartNum)
                formatEngine.AddData(ppData.LabelInfo9)
                formatEngine.AddData(ppData.LabelInfo10)
                formatEngine.AddData(ppData.LabelInfo11)
                formatEngine.AddData(ppData.LabelInfo12)
                formatEngine.AddData(ppData.LabelInfo13)
                formatEngine.AddData(ppData.LabelInfo14)
                formatEngine.AddData(ppData.LabelInfo15)
                formatEngine.AddData(ppData.LabelInfo16)
                ' Nested list closing the part record, with one Name=Formula entry per tag
                ' variable, such as W=600; an empty TagVarList still yields an empty list, so the
                ' record shape stays fixed.
                formatEngine.StartList()
                For Each tagVar In ppData.TagVarList
                    formatEngine.AddData(tagVar.Name + "=" + tagVar.Formula)
                Next
                formatEngine.EndList() 'tagvarlist
                formatEngine.EndList()
            Next

            ' Closes the job list opened at the top of the outer loop.
            formatEngine.EndList() 'last end part list
        Next


    End Sub
    ''' <summary>
    ''' Adds up PartList.Count across all jobs, so jobs with 3 and 5 parts give 8; PartMultiplier is
    ''' not applied, so this counts part entries, not pieces.
    ''' </summary>
    Public Function GetPartCount() As Integer
        Dim totCount As Integer
        totCount = 0
        For Each job As PRNParamsJobData In JobList
            totCount = totCount + job.PartList.Count
        Next
        Return totCount
    End Function
    ''' <summary>
    ''' A job's parts plus the multiplier applied to each part's filler quantity when the parts are
    ''' written.
    ''' </summary>
    <System.Serializable()>
    <DataContract()>
    Public Class PRNParamsJobData
        ''' <summary>
        ''' Defaults to 1, so filler quantities pass through unchanged unless a caller sets another
        ''' value; a multiplier of 0 would write 0 for every filler quantity.
        ''' </summary>
        Private _PartMultiplier As Integer = 1
        Public Property PartList() As New List(Of PRNParamsPartData)
        Public Property PartMultiplier() As Integer
            Get
                Return _PartMultiplier
            End Get
            Set(ByVal value As Integer)
                _PartMultiplier = value
            End Set
        End Property

        ''' <summary>
        ''' Wraps all parts of this job in one list and lets each part write its own record using
        ''' this job's multiplier. The job and part nesting matches PRNParams.Format, but the parts
        ''' come out with empty tag lists.
        ''' </summary>
        Public Sub Format(ByVal formatEngine As IFormatter)
            Dim sb As New System.Text.StringBuilder
            With Me
                formatEngine.StartList()
                For Each ppData As PRNParamsPartData In .PartList

                    'ppData.Format for every part in partlist
                    ppData.Format(formatEngine, .PartMultiplier)
                Next
                formatEngine.EndList()
            End With
        End Sub
    End Class
    ''' <summary>
    ''' One part as it appears in print output: its own label texts and CNC settings, the shared
    ''' part record, and its tag variables.
    ''' </summary>
    <System.Serializable()>
    <DataContract()>
    Public Class PRNParamsPartData
        ''' <summary>
        ''' Base count that GetPartSize adds to.
        ''' </summary>
        Dim numVariablesOutput As Integer = 46

        Public Property VarCount As Short
        Public Property PartName As String
        Public Property CNCFileNameSP As String
        Public Property CNCFileNameNest As String
        Public Property ConcatPartName As String
        Public Property ShapeDone As Short
        Public Property KnwDwgPrim As String
        Public Property KnwDwgSec As String
        Public Property PostPrim As String
        Public Property PostSec As String
        Public Property DoitPrim As String
        Public Property DoitSec As String
        Public Property PartQty As String
        Public Property NestRotation As String
        Public Property VeneerMatch As String
        Public Property Backside As String
        Public Property Mirror As String

        Public Property LabelInfo1 As String
        Public Property LabelInfo2 As String
        Public Property LabelInfo3 As String
        Public Property LabelInfo4 As String
        Public Property LabelInfo5 As String
        Public Property LabelInfo6 As String
        Public Property LabelInfo7 As String
        Public Property LabelInfo8 As String
        Public Property LabelInfo9 As String
        Public Property LabelInfo10 As String
        Public Property LabelInfo11 As String
        Public Property LabelInfo12 As String
        Public Property LabelInfo13 As String
        Public Property LabelInfo14 As String
        Public Property LabelInfo15 As String
        Public Property LabelInfo16 As String

        Public Property partRecord As PartRecordDTO

        Public Property TagVarList As New List(Of TagVarDTO)
        ''' <summary>
        ''' Defaults to an empty string, which Format treats as a signal to use the part record's
        ''' material; FormatManualOrigin always writes the part record's material.
        ''' </summary>
        Public Property AlternateMaterial As String = ""

        ''' <summary>
        ''' Returns a two-character multiplier text, or 01 unless exactly one character follows the
        ''' marker. The marker is only checked when label 2 is longer than 4 characters and label 6
        ''' starts with the four-character marker. Characters 5 and 6 of label 6 are then taken,
        ''' spaces are removed, and the result is trimmed. A one-character result is padded with a
        ''' leading zero: &amp;$~&amp;3 gives 03 and &amp;$~&amp; 7 gives 07, while &amp;$~&amp;0
        ''' gives 00, which becomes 01. Two characters, such as &amp;$~&amp;12, or nothing after the
        ''' marker, fall through to 01.
        ''' </summary>
        Public Function CheckforLabelMultiplier(ByVal psLabel2 As String, ByVal psLabel6 As String) As String
            Dim newNumber As String
            ' Len returns 0 for Nothing, so a missing label 2 lands in the final 01 branch.
            If Len(psLabel2) > 4 Then
                If Mid(psLabel6, 1, 4) = "&$~&" Then 'cant do math with "*", so use alts and replace after
                    ' Mid starting past the end returns an empty string, so a label 6 of exactly
                    ' the four marker characters ends in 01.
                    newNumber = Mid(psLabel6, 5, 2)
                    newNumber = Replace(newNumber, " ", "")
                    newNumber = newNumber.Trim()
                    If Len(newNumber) = 1 Then
                        newNumber = "0" & newNumber
                        ' Only 00 can match here, because the value was just padded to two
                        ' characters; it covers a literal 0 after the marker.
                        If newNumber = "0" Or newNumber = "00" Then
                            newNumber = "01"
                        End If
                        Return newNumber
                    Else
                        newNumber = "01"
                        Return newNumber
                    End If
                Else
                    newNumber = "01" 'required by caldatix
                    Return newNumber
                End If
            Else
                newNumber = "01" 'required by caldatix
                Return newNumber
            End If


        End Function
        ''' <summary>
        ''' Writes this part as one list of 53 values followed by an empty tag-variable list, in the
        ''' same slot order as PRNParams.Format; partMultiplier scales only the filler quantity.
        ''' TagVarList is not read here, so tag variables reach the output only through
        ''' PRNParams.Format or FormatTaggedList.
        ''' </summary>
        Public Sub Format(ByVal formatEngine As IFormatter, ByVal partMultiplier As Integer)

            With Me
                Dim shapeDoneQtySame As Integer
                If .ShapeDone = 2 Then
                    shapeDoneQtySame = 1
                Else
                    shapeDoneQtySame = 0
                End If
                formatEngine.StartList()
                Dim material As Object
                material = .partRecord.PartMaterial
                formatEngine.AddData(.PartName)

                ' As in PRNParams.Format, an empty or Nothing AlternateMaterial falls back to the
                ' record's material, and that choice is written again near the end of the record.
                If .AlternateMaterial = "" Then
                    formatEngine.AddData(.partRecord.PartMaterial)
                    material = .partRecord.PartMaterial
                Else
                    formatEngine.AddData(.AlternateMaterial)
                    material = .AlternateMaterial
                End If
                formatEngine.AddData(.partRecord.XDim)
                formatEngine.AddData(.partRecord.YDim)
                formatEngine.AddData(.partRecord.ZDim)
                formatEngine.AddData(.PartQty)
                formatEngine.AddData(.partRecord.Description)
                formatEngine.AddData(BooleanConverter.ConvertToString(.partRecord.IgnorePanel))
                formatEngine.AddData(.Backside)
                formatEngine.AddData(.LabelInfo1)
                formatEngine.AddData(.LabelInfo2)
                formatEngine.AddData(.LabelInfo3)
                formatEngine.AddData(.LabelInfo4)
                formatEngine.AddData(.VarCount)
                formatEngine.AddData(.DoitPrim)
                formatEngine.AddData(.DoitSec)
                formatEngine.AddData(.KnwDwgPrim)
                formatEngine.AddData(.KnwDwgSec)
                formatEngine.AddData(.PostPrim)
                formatEngine.AddData(.PostSec)
                formatEngine.AddData(BooleanConverter.ConvertToString(.partRecord.RotatePart))
                formatEngine.AddData(.partRecord.RotateAngle.GetValueOrDefault())
                formatEngine.AddData(Replace(.ConcatPartName, ".", "P"))
                formatEngine.AddData(.partRecord.PartGUID)
                formatEngine.AddData(BooleanConverter.ConvertToString(.partRecord.StartPointLong))
                formatEngine.AddData(.CNCFileNameNest)
                formatEngine.AddData(CStr(.ShapeDone))
                formatEngine.AddData(CStr(shapeDoneQtySame))
                formatEngine.AddData(.LabelInfo5)
                formatEngine.AddData(.LabelInfo6)
                formatEngine.AddData(.LabelInfo7)
                formatEngine.AddData(.LabelInfo8)
                formatEngine.AddData(.CheckforLabelMultiplier(.LabelInfo2, .LabelInfo6))
                formatEngine.AddData(.NestRotation)
                ' partMultiplier comes from the calling job; for example, FillerQty 4 with
                ' multiplier 2 writes 8.
                formatEngine.AddData(CStr(.partRecord.FillerQty * partMultiplier))
                formatEngine.AddData(.partRecord.OpenCartControlKey)
                formatEngine.AddData(.Mirror)
                formatEngine.AddData(.partRecord.MirrorType)
                formatEngine.AddData(material)
                ' ToString turns the IIf result back into text, so a DBNull or Nothing cluster
                ' value is written as an empty string.
                formatEngine.AddData(IIf(IsDBNull(.partRecord.ClusterName) Or IsNothing(.partRecord.ClusterName), "", .partRecord.ClusterName).ToString())
                formatEngine.AddData(IIf(IsDBNull(.partRecord.ClusterLocationPoint) Or IsNothing(.partRecord.ClusterLocationPoint), "", .partRecord.ClusterLocationPoint).ToString)
                formatEngine.AddData(IIf(IsDBNull(.partRecord.ClusterNormalVector) Or IsNothing(.partRecord.ClusterNormalVector), "", .partRecord.ClusterNormalVector).ToString)
                formatEngine.AddData(IIf(IsDBNull(.partRecord.ClusterRotation) Or IsNothing(.partRecord.ClusterRotation), "", .partRecord.ClusterRotation).ToString)
                formatEngine.AddData(.VeneerMatch)
                formatEngine.AddData(.partRecord.PartNum)
                formatEngine.AddData(.LabelInfo9)
                formatEngine.AddData(.LabelInfo10)
                formatEngine.AddData(.LabelInfo11)
                formatEngine.AddData(.LabelInfo12)
                formatEngine.AddData(.LabelInfo13)
                formatEngine.AddData(.LabelInfo14)
                formatEngine.AddData(.LabelInfo15)
                formatEngine.AddData(.LabelInfo16)
                ' Empty tag list kept so each part record ends with a nested list, matching the
                ' shape produced by PRNParams.Format.
                formatEngine.StartList()
                formatEngine.EndList() 'tagvarlist
                formatEngine.EndList()
            End With
        End Sub
        ''' <summary>
        ''' Alternative record layout that takes rotation, thickness and handling code from the
        ''' given material instead of from the part. It writes 25 values, an empty tag-variable
        ''' list, then 27 more values, 52 in all. It ignores AlternateMaterial and the cluster,
        ''' mirror, veneer and LabelInfo9 to LabelInfo16 fields. material must not be Nothing,
        ''' because its properties are read unconditionally.
        ''' </summary>
        Public Sub FormatManualOrigin(ByVal formatEngine As IFormatter, ByVal partMultiplier As Integer, ByVal material As MaterialDTO)

            With Me
                Dim shapeDoneQtySame As Integer
                If .ShapeDone = 2 Then
                    shapeDoneQtySame = 1
                Else
                    shapeDoneQtySame = 0
                End If
                formatEngine.StartList()
                Dim matName As String
                matName = .partRecord.PartMaterial
                formatEngine.AddData(.PartName)
                formatEngine.AddData(.PartQty)
                formatEngine.AddData(.partRecord.PartMaterial)
                formatEngine.AddData(.partRecord.Description)
                ' Fixed empty placeholders, one before the rotation and twelve after it, keep the
                ' following values in their expected slots; adding or removing one shifts
                ' everything after it.
                formatEngine.AddData("")
                formatEngine.AddData(material.Rotation)
                formatEngine.AddData("")
                formatEngine.AddData("")
                formatEngine.AddData("")
                formatEngine.AddData("")
                formatEngine.AddData("")
                formatEngine.AddData("")
                formatEngine.AddData("")
                formatEngine.AddData("")
                formatEngine.AddData("")
                formatEngine.AddData("")
                formatEngine.AddData("")
                formatEngine.AddData("")
                formatEngine.AddData(.partRecord.XDim)
                formatEngine.AddData(.partRecord.YDim)
                formatEngine.AddData(.partRecord.ZDim)
                formatEngine.AddData(BooleanConverter.ConvertToString(.partRecord.IgnorePanel))
                formatEngine.AddData(.Backside)
                formatEngine.AddData(material.Thickness)
                formatEngine.AddData(.partRecord.PartNum)
                ' Unlike Format, this layout places the empty tag list after the part number, not
                ' at the end of the record.
                formatEngine.StartList()
                formatEngine.EndList() 'tagvarlist
                formatEngine.AddData(.VarCount)
                formatEngine.AddData(.DoitPrim)
                formatEngine.AddData(.DoitSec)
                formatEngine.AddData(.KnwDwgPrim)
                formatEngine.AddData(.KnwDwgSec)
                formatEngine.AddData(.PostPrim)
                formatEngine.AddData(.PostSec)
                formatEngine.AddData(BooleanConverter.ConvertToString(.partRecord.RotatePart))
                formatEngine.AddData(.partRecord.RotateAngle.GetValueOrDefault())
                formatEngine.AddData(Replace(.ConcatPartName, ".", "P"))
                formatEngine.AddData(.partRecord.PartGUID)
                formatEngine.AddData(BooleanConverter.ConvertToString(.partRecord.StartPointLong))
                formatEngine.AddData(.CNCFileNameNest)
                formatEngine.AddData(CStr(.ShapeDone))
                formatEngine.AddData(CStr(shapeDoneQtySame))
                formatEngine.AddData(material.MaterialHandlingCode)
                formatEngine.AddData(.LabelInfo1)
                formatEngine.AddData(.LabelInfo2)
                formatEngine.AddData(.LabelInfo3)
                formatEngine.AddData(.LabelInfo4)
                formatEngine.AddData(.LabelInfo5)
                formatEngine.AddData(.LabelInfo6)
                formatEngine.AddData(.LabelInfo7)
                formatEngine.AddData(.LabelInfo8)
                ' shapeDoneQtySame is written a second time here, in the slot where Format writes
                ' the label multiplier.
                formatEngine.AddData(CStr(shapeDoneQtySame))
                formatEngine.AddData(.NestRotation)
                ' Same filler scaling as Format; for example, FillerQty 3 with multiplier 2 writes
                ' 6.
                formatEngine.AddData(CStr(.partRecord.FillerQty * partMultiplier))

                formatEngine.EndList()
            End With
        End Sub
        ''' <summary>
        ''' Size estimate: the fixed count of 46, plus one per tag variable, plus 4; for example, 3
        ''' tag variables give 53.
        ''' </summary>
        Public Function GetPartSize() As Integer
            Return Me.numVariablesOutput + Me.TagVarList.Count + 4
        End Function
        ''' <summary>
        ''' Writes each tag variable as its own two-item list of name then formula, with no
        ''' surrounding list, so 2 tag variables produce two sibling lists and an empty TagVarList
        ''' writes nothing.
        ''' </summary>
        Public Function FormatTaggedList(ByVal formatEngine As IFormatter)
            With Me
                Dim sb = New System.Text.StringBuilder
                For Each tagVar In .TagVarList
                    formatEngine.StartList()
                    formatEngine.AddData(tagVar.Name)
                    formatEngine.AddData(tagVar.Formula)
                    sb.Clear()
                    formatEngine.EndList()
                Next
            End With
        End Function
        ''' <summary>
        ''' Four times the tag count plus one; for example, 3 tag variables give 3*2 + 1 + 3*2 = 13,
        ''' and no tag variables give 1.
        ''' </summary>
        Public Function GetTaggedSize() As Integer
            Return (Me.TagVarList.Count * 2) + 1 + (Me.TagVarList.Count * 2)
        End Function
    End Class
End Class
