Imports telnoRia
Imports Xunit

<Collection("Database")>
Public Class JobTests

    ''' <summary>
    ''' Fixture that xUnit gives every class in the "Database" collection; that collection's tests
    ''' run one at a time, so settings changed here are seen by later tests.
    ''' </summary>
    Private ReadOnly Db As DatabaseFixture

    Public Sub New(fixture As DatabaseFixture)
        Db = fixture
        ' Empties the errors left by earlier tests, so each AssertNone judges only this test's
        ' calls.
        Db.Errors.TakeAll()
    End Sub

    ''' <summary>A job with three parts numbered 5, 2, 9 and two dynamic variables.</summary>
    Private Function NewJob(name As String) As String
        Dim job As New JobRecord(Db.Data.Container_DefaultJob, True) With {.JobName = name}
        Assert.True(Db.Data.Job_Function_InsertNewJobRecord(job).ReturnStatus)
        ' Part numbers go in as 5, 2, 9 on purpose, so a load must sort them to Top (2), Side (5),
        ' Back (9) and renumber them 1, 2, 3.
        For Each p In {(5L, "Side"), (2L, "Top"), (9L, "Back")}
            Db.Data.PartRecord_Function_InsertNewRecord(New PartRecord With {.PartGUID = Guid.NewGuid().ToString("B"), .JobGUID = job.JobGUID,
                .PartName = p.Item2, .PassedPartName = p.Item2, .PartNum = p.Item1, .PartMaterial = "PLY", .XDim = "30", .YDim = "20", .ZDim = "0.75", .Qty = "1"})
        Next
        For Each v In {("WIDTH", "30"), ("DEPTH", "24")}
            Db.Data.DynVar_Functions_Insert_New_DynVar(New DynVar With {.DynGUID = Guid.NewGuid().ToString("B"), .JobGUID = job.JobGUID, .DynVarName = v.Item1, .VarValue = v.Item2})
        Next
        ' The insert results above are not checked one by one; a failure the data layer records
        ' still fails the test here.
        Db.Errors.AssertNone()
        Return job.JobGUID
    End Function

    <Fact>
    Public Sub CreatesAJobAndLoadsItWithItsParts()
        ' RunTag in the name keeps this run's rows apart from others in the shared database.
        Dim guid = NewJob(Db.RunTag & " kitchen")
        ' False loads without taking the lock; the locking test passes True.
        Assert.True(Db.Data.Job_Function_GetJobRecordAndAllChildRecords(guid, False).ReturnStatus)
        Assert.Equal(Db.RunTag & " kitchen", Db.Data.Container_JobRecord.JobName)
        ' Parts come in PartNum order and are renumbered from 1.
        Assert.Equal({"Top", "Side", "Back"}, Db.Data.Entity_List_PartRecord.Select(Function(p) p.PartName).ToArray())
        ' Top goes from 2 to 1, Side from 5 to 2, and Back from 9 to 3.
        Assert.Equal({1L, 2L, 3L}, Db.Data.Entity_List_PartRecord.Select(Function(p) p.PartNum).ToArray())
        ' Sorted because the order of the loaded variables is not under test.
        Assert.Equal({"DEPTH", "WIDTH"}, Db.Data.Entity_List_DynamicVariables.Select(Function(v) v.DynVarName).OrderBy(Function(n) n).ToArray())
        Assert.True(Db.Data.DynVar_Functions_DoesVarExistByJobAndName(guid, "WIDTH").ReturnValueBoolean)
        Db.Errors.AssertNone()
    End Sub

    <Fact>
    Public Sub AnUnknownJobIsNotLoaded()
        ' Braced like the stored GUIDs, so it is a well-formed key that no job has; the load
        ' reports False without logging an error.
        Assert.False(Db.Data.Job_Function_GetJobRecordAndAllChildRecords("{" & Guid.NewGuid().ToString() & "}", False).ReturnStatus)
        Db.Errors.AssertNone()
    End Sub

    <Fact>
    Public Sub LocksAJobAndOpensItReadOnlyWhileAnotherStationHoldsIt()
        Dim guid = NewJob(Db.RunTag & " bath")
        Dim locked As New List(Of String), unlocked As Integer = 0
        Dim onLocked As clsInterface.JobLockedEventHandler = Sub(info) locked.Add(info.LockedBy)
        Dim onUnlocked As clsInterface.JobUnlockedEventHandler = Sub() unlocked += 1
        AddHandler Db.Data.JobLocked, onLocked
        AddHandler Db.Data.JobUnlocked, onUnlocked
        ' The setting lives on the shared fixture, so its old value is saved and put back in
        ' Finally.
        Dim managed = Db.Data.SysDef.ManagedRecordLocking
        Db.Data.SysDef.ManagedRecordLocking = True
        Try
            ' This station takes the lock.
            Assert.True(Db.Data.Job_Function_GetJobRecordAndAllChildRecords(guid, True).ReturnStatus)
            ' Taking a free job raises JobUnlocked once, names this machine as the holder and
            ' leaves the job writable.
            Assert.Equal(1, unlocked)
            Assert.Equal(Environment.MachineName, Db.Data.Container_JobRecord.LockedBy)
            Assert.False(Db.Data.EntityRecordLockStatus.JobRecord)

            ' Another station holds it: the job opens read-only and JobLocked names the holder.
            Db.Execute("UPDATE JobRecord SET RecordLocked = 1, LockedBy = @p0 WHERE JobGUID = @p1", "OTHER-STATION", guid)
            Assert.Contains(guid, Db.Data.ReturnLockedJobs())
            ' The load still succeeds; JobLocked fires once with the holder's name, and the lock
            ' status turns True.
            Assert.True(Db.Data.Job_Function_GetJobRecordAndAllChildRecords(guid, True).ReturnStatus)
            Assert.Equal({"OTHER-STATION"}, locked.ToArray())
            Assert.True(Db.Data.EntityRecordLockStatus.JobRecord)

            ' Breaking that lock lets this station have the job again.
            Assert.True(Db.Data.Job_Function_Clear_Specific_Lock(guid).ReturnStatus)
            Assert.DoesNotContain(guid, Db.Data.ReturnLockedJobs())
            Assert.True(Db.Data.Job_Function_GetJobRecordAndAllChildRecords(guid, True).ReturnStatus)
            ' After the lock is cleared, a lock-taking load raises JobUnlocked again, so the count
            ' reaches 2.
            Assert.Equal(2, unlocked)
        Finally
            Db.Data.SysDef.ManagedRecordLocking = managed
            ' Handlers are removed because the fixture's data object outlives this test and would
            ' keep calling these closures.
            RemoveHandler Db.Data.JobLocked, onLocked
            RemoveHandler Db.Data.JobUnlocked, onUnlocked
            ' Releases locks this station still holds, so later tests find the job free.
            Db.Data.ClearMyLocks()
        End Try
        Db.Errors.AssertNone()
    End Sub

    <Fact>
    Public Sub UpdatesAndDeletesAPart()
        Dim guid = NewJob(Db.RunTag & " parts")
        ' Part GUIDs are made inside NewJob and not returned, so the part is found by name with
        ' SQL.
        Dim partGuid = CStr(Db.Execute("SELECT PartGUID FROM PartRecord WHERE JobGUID = @p0 AND PartName = 'Top'", guid))
        Dim part = Db.Data.PartRecord_Function_ReturnPartRecord(partGuid)
        part.XDim = "31"
        Assert.Equal(1, Db.Data.PartRecord_Function_UpdateRecord(part).ReturnInteger)
        Assert.Equal("31", Db.Execute("SELECT XDim FROM PartRecord WHERE PartGUID = @p0", partGuid))
        Db.Data.PartRecord_Function_DeletePartRecord(CStr(Db.Execute("SELECT PartGUID FROM PartRecord WHERE JobGUID = @p0 AND PartName = 'Back'", guid)))
        ' Three parts less the deleted one leave 2, written as a Long to match what the count
        ' query returns.
        Assert.Equal(2L, Db.Execute("SELECT COUNT(*) FROM PartRecord WHERE JobGUID = @p0", guid))
        Db.Errors.AssertNone()
    End Sub

    <Fact>
    Public Sub APartStoredTwiceIsReportedAsNotSaved()
        ' No job row exists for this JobGUID, yet the first insert still succeeds; only the
        ' repeated PartGUID makes the second one fail.
        Dim part As New PartRecord With {.PartGUID = Guid.NewGuid().ToString("B"), .JobGUID = Guid.NewGuid().ToString("B"), .PartName = "Side", .PassedPartName = "Side", .PartNum = 1, .Qty = "1"}
        Assert.True(Db.Data.PartRecord_Function_InsertNewRecord(part).ReturnStatus)
        Assert.False(Db.Data.PartRecord_Function_InsertNewRecord(part).ReturnStatus)
        ' TakeAll hands back the logged failure and empties the log, which is why no AssertNone
        ' follows.
        Assert.Contains("PartRecord_Function_InsertNewRecord", Db.Errors.TakeAll())
    End Sub

    <Fact>
    Public Sub DeletesAJob()
        Dim guid = NewJob(Db.RunTag & " gone")
        Assert.Equal(1, Db.Data.Job_Function_DeleteJob(guid).ReturnInteger)
        Assert.Equal("", Db.Data.GetJobName(guid))
        ' A second delete of the same job reports zero rows rather than an error.
        Assert.Equal(0, Db.Data.Job_Function_DeleteJob(guid).ReturnInteger)
        Db.Errors.AssertNone()
    End Sub

    <Fact>
    Public Sub FindsAJobsNameByItsGuid()
        Dim guid = NewJob(Db.RunTag & " named")
        Dim found = Db.Data.Job_Function_GetJobNameFromJobGUID(guid)
        Assert.True(found.ReturnStatus)
        Assert.Equal(Db.RunTag & " named", found.ReturnValueString)
        Dim notFound = Db.Data.Job_Function_GetJobNameFromJobGUID("{" & System.Guid.NewGuid().ToString() & "}")
        Assert.False(notFound.ReturnStatus)
        Assert.Equal("Record Not Found", notFound.ReturnStatusMessage)
        Db.Errors.AssertNone()
    End Sub

    <Fact>
    Public Sub AJobGetterCalledWithoutAValueTakesTheJobDefault()
        ' The record draws its values from the JobDefault passed in; no database row is involved.
        Dim job As New JobRecord(New JobDefault With {.LengthScaleFactor = 2.5D}, False)
        Assert.Equal(2.5D, job.LengthScaleFactor_().Value)
        Db.Errors.AssertNone()
    End Sub

    <Fact>
    Public Sub AJobGetterConvertsADecimalValue()
        Dim job As New JobRecord(New JobDefault(), False)
        Assert.Equal(3, job.AccNDec_(3D).Value)
        Assert.Equal(1, job.EnableMaterialTypeStacking_(1D).Value)
        Db.Errors.AssertNone()
    End Sub

    <Fact>
    Public Sub JobDefaultsGiveABridgeRadiusOf015InAGermanCulture()
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        ' de-DE writes decimals with a comma, so this checks that the 0.15 default is not bent by
        ' the culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Dim defaults As New JobDefault()
            defaults.VerifyNullValues()
            Assert.Equal(0.15D, defaults.BridgeRadius.Value)
        Finally
            ' Restored so later tests on this thread keep their culture.
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

End Class
