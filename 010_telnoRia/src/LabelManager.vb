Option Compare Text

Public Class LabelManager

	''' <summary>
	''' this is the list of label files we create and associate with the parts
	''' </summary>
	''' <remarks></remarks>
	Private partLabelList As New List(Of Tuple(Of String, String))

	''' <summary>
	''' The list of all label configs. Must be initialized at the beginning to get filename of a particular label config
	''' </summary>
	''' <remarks></remarks>
	Private LabelConfigurations As New List(Of LabelConfiguration)
	''' <summary>
	''' this is where we write the labels to
	''' </summary>
	''' <remarks></remarks>
	Private OutputFolder As String = ""

	''' <summary>
	''' this is where we put all of the job information needed to build a job
	''' </summary>
	''' <remarks></remarks>
	Private JobResultsBuilder As JobResultsBuilder

	''' <summary>
	''' this is where we hold the job record we are labeling
	''' </summary>
	''' <remarks></remarks>
	Private jobRecord As JobRecord

	Private autolabel As Boolean
	Private SysDef As SystemDefault


	Private DbData As clsInterface

	''' <summary>
	''' Reads the continuous job counter when ContinuousJobId is set and passes it, less one, to the
	''' results builder.
	''' </summary>
	Public Sub New(ByVal data As clsInterface, ByVal autolabelNCVAR As Boolean)
		DbData = data
		jobRecord = DbData.Container_JobRecord
		SysDef = DbData.SysDef
		LabelConfigurations = DbData.LabelConfiguration_GetAllLabelConfigs

		autolabel = autolabelNCVAR

		' Nothing for an Integer is 0, so without a readable counter the builder receives -1.
		Dim lowestRotary As Integer = Nothing

		If SysDef.ContinuousJobId Then
			Try
				' Seeds the counter file with 1 on first use, so a new counter starts the builder
				' at 0.
				If Not My.Computer.FileSystem.FileExists(bsGlobals.objCommonSettings.ZALRELIOWork + "\queues\static\consheet.dat") Then
					Dim counterWriter As New System.IO.StreamWriter(bsGlobals.objCommonSettings.ZALRELIOWork + "\queues\static\consheet.dat", False)
					counterWriter.WriteLine(1)
					counterWriter.Close()
				End If

				Using counterReader As New System.IO.StreamReader(bsGlobals.objCommonSettings.ZALRELIOWork + "\queues\static\consheet.dat")
					' CInt throws on an empty or non-numeric first line, and the empty Catch then
					' leaves lowestRotary at 0.
					lowestRotary = CInt(counterReader.ReadLine)
				End Using
			Catch ex As Exception

			End Try
		End If


		' The counter is passed one lower than the stored value; a file holding 5 gives 4.
		JobResultsBuilder = New JobResultsBuilder(lowestRotary - 1, SysDef.GCodeFileDir & "\" & jobRecord.JobName, jobRecord, DbData)
	End Sub

	Public Function GetLabelName(ByVal partNum As String, ByVal labelConfigName As String, Optional ByVal FullPath As Boolean = True) As String
		' Option Compare Text makes this name match, and the part number match below,
		' case-insensitive.
		Dim config = LabelConfigurations.Find(Function(x) x.Name = labelConfigName)


		' Returns empty for an unknown config or before GetZALRELIOLabelData has filled the name list.
		If config IsNot Nothing And partLabelList.Count > 0 Then
			Dim imageFileName As Tuple(Of String, String)

			Try
				' If no entry matches, reading Item2 throws and the Catch returns an empty string.
				imageFileName = partLabelList.Find(Function(x) x.Item1 = partNum)
				'do we want just the label name or the full path to the file?

				Dim returnPath = ""

				If FullPath Then

					If SysDef.SubfolderLabels Then
						returnPath = OutputFolder + "\Labels\" + labelConfigName + "\" + imageFileName.Item2 + "." + config.ImageFormat
					Else
						returnPath = OutputFolder + "\" + imageFileName.Item2 + "." + config.ImageFormat
					End If
				Else
					returnPath = imageFileName.Item2 + "." + config.ImageFormat
				End If

				' Each entry is used up once; a repeat call for the same part takes the next entry
				' with that number, or returns empty.
				partLabelList.Remove(imageFileName)

				' Backslashes are doubled, so Labels\a.png becomes Labels\\a.png.
				Return returnPath.replace("\", "\\")
			Catch ex As Exception

				Return ""
			End Try
		Else
			Return ""
		End If
	End Function

	''' <summary>
	''' This function is for building ZALRELIO label data
	''' You use the Output destination as the input here, You do not use the results from the custom label manager, It would mean that you don;t get the extra data that it provides
	''' </summary>
	''' <remarks></remarks>
	Public Function BuildZALRELIOLabelData(ByVal materialCode As String)
		'the label writer class will be responsible for marrying the part labels up with the results file... that is how it currently works
		Dim jobResultsData = BuildResultsDataFromMaterial(materialCode)

		If jobResultsData IsNot Nothing Then
			GetZALRELIOLabelData(jobResultsData)
		End If

	End Function

	''' <summary>
	''' Returns Nothing if reading parts or building results fails, so callers must check for it.
	''' </summary>
	Public Function BuildResultsDataFromMaterial(ByVal matcode As String) As JobResults
		Try

			Dim partRecords = DbData.PartRecord_Function_GetAllPartsByJobGUID(jobRecord.JobGUID)
			Return JobResultsBuilder.BuildLabelData(matcode, jobRecord, partRecords)
		Catch ex As Exception
			Return Nothing
		End Try

	End Function
	Private Sub GetZALRELIOLabelData(ByVal jobResultsData As JobResults)
		Dim configs = DbData.GetActiveLabelConfigurationsForJob ' just assusing 1 label config then

		' Drops any names GetLabelName has not yet taken.
		partLabelList.Clear()

		For Each config As LabelConfiguration In configs
			Dim jobResultsOutputFormatter As New JobResultsOutputFormatter(SysDef.ContinuousJobId)

			'this is vvery hacky
			Dim part As New PostProcessorLabelFormatter(bsGlobals.objCommonSettings.ZALRELIOWork + "\queues\out\ZALRELIOLabelFilenames.txt", "." + config.ImageFormat, config.PartLabelNamingScheme)
			jobResultsOutputFormatter.AddFormatter(part)

			Dim ordLabels As LabelListFormatter
			Dim DoesJobHaveAssy = DbData.DoesJobHaveAssembly(jobResultsData.JobRecord.JobGUID)
			If DoesJobHaveAssy.ReturnValueBoolean = True Then
				'this formatter builds the name of the png for each part for BOMID
				ordLabels = New LabelListFormatter(partLabelList, config.PartLabelNamingScheme, autolabel, True)
			Else
				'this formatter builds the name of the png for each part
				ordLabels = New LabelListFormatter(partLabelList, config.PartLabelNamingScheme, autolabel, False)
			End If


			jobResultsOutputFormatter.AddFormatter(ordLabels)
			jobResultsOutputFormatter.OutputjobResults(jobResultsData)
			' Only the first active config is processed, so the name list holds names for that
			' config alone.
			Exit For
		Next

	End Sub
End Class
