Option Compare Text
''' <summary>
''' Keeps label template files in RCIMROOT\LabelTemplates named after their label configuration.
''' </summary>
Public Class LabelConfigurationHelper
    ''' <summary>
    ''' Each of the five template kinds is handled the same way. The existence test accepts either
    ''' the stored path or the same file name under LabelTemplates. The copy source is the stored
    ''' path when that file exists, otherwise the file under LabelTemplates.
    ''' </summary>
    Public Shared Sub CheckLabelTemplatesAgainstLabelConfiguration(ByVal config As LabelConfiguration)
        ' Get name of template against label configuration name
        ' If template name < > 'Label Configuration name' then copy old label template and label configuration name
        ' with suffix based on the template type - e.g. previous name was job.xaml, new name is 'Black Friday_job.xaml'
        If IO.File.Exists(config.PartLabelTemplate) Or IO.File.Exists(bsGlobals.objCommonSettings.RCIMROOT & "\LabelTemplates\" & IO.Path.GetFileName(config.PartLabelTemplate)) Then
            ' Option Compare Text makes this test ignore case. For example, with Name "Black
            ' Friday", the stored name "black friday_part" is already treated as correct and
            ' nothing is copied.
            If IO.Path.GetFileNameWithoutExtension(config.PartLabelTemplate) <> config.Name & "_part" Then
                ' The True argument overwrites any existing target with the same name.
                IO.File.Copy(TemplateSource(config.PartLabelTemplate), bsGlobals.objCommonSettings.RCIMROOT & "\LabelTemplates\" & config.Name & "_part.xaml", True)

            End If
        End If
        If IO.File.Exists(config.JobLabelTemplate) Or IO.File.Exists(bsGlobals.objCommonSettings.RCIMROOT & "\LabelTemplates\" & IO.Path.GetFileName(config.JobLabelTemplate)) Then
            If IO.Path.GetFileNameWithoutExtension(config.JobLabelTemplate) <> config.Name & "_job" Then
                IO.File.Copy(TemplateSource(config.JobLabelTemplate), bsGlobals.objCommonSettings.RCIMROOT & "\LabelTemplates\" & config.Name & "_job.xaml", True)

            End If
        End If
        If IO.File.Exists(config.MaterialLabelTemplate) Or IO.File.Exists(bsGlobals.objCommonSettings.RCIMROOT & "\LabelTemplates\" & IO.Path.GetFileName(config.MaterialLabelTemplate)) Then
            If IO.Path.GetFileNameWithoutExtension(config.MaterialLabelTemplate) <> config.Name & "_material" Then
                IO.File.Copy(TemplateSource(config.MaterialLabelTemplate), bsGlobals.objCommonSettings.RCIMROOT & "\LabelTemplates\" & config.Name & "_material.xaml", True)

            End If
        End If
        If IO.File.Exists(config.ScrapLabelTemplate) Or IO.File.Exists(bsGlobals.objCommonSettings.RCIMROOT & "\LabelTemplates\" & IO.Path.GetFileName(config.ScrapLabelTemplate)) Then
            If IO.Path.GetFileNameWithoutExtension(config.ScrapLabelTemplate) <> config.Name & "_scrap" Then
                IO.File.Copy(TemplateSource(config.ScrapLabelTemplate), bsGlobals.objCommonSettings.RCIMROOT & "\LabelTemplates\" & config.Name & "_scrap.xaml", True)

            End If
        End If
        If IO.File.Exists(config.NCCodeLabelTemplate) Or IO.File.Exists(bsGlobals.objCommonSettings.RCIMROOT & "\LabelTemplates\" & IO.Path.GetFileName(config.NCCodeLabelTemplate)) Then
            If IO.Path.GetFileNameWithoutExtension(config.NCCodeLabelTemplate) <> config.Name & "_nccode" Then
                IO.File.Copy(TemplateSource(config.NCCodeLabelTemplate), bsGlobals.objCommonSettings.RCIMROOT & "\LabelTemplates\" & config.Name & "_nccode.xaml", True)

            End If
        End If

        ' Set actual name and file path against label configuration
        config.PartLabelTemplate = bsGlobals.objCommonSettings.RCIMROOT & "\LabelTemplates\" & config.Name & "_part.xaml"
        ' All five paths are reassigned whether or not a copy took place, so they can name files
        ' that are not on disk.
        config.JobLabelTemplate = bsGlobals.objCommonSettings.RCIMROOT & "\LabelTemplates\" & config.Name & "_job.xaml"
        config.MaterialLabelTemplate = bsGlobals.objCommonSettings.RCIMROOT & "\LabelTemplates\" & config.Name & "_material.xaml"
        config.ScrapLabelTemplate = bsGlobals.objCommonSettings.RCIMROOT & "\LabelTemplates\" & config.Name & "_scrap.xaml"
        config.NCCodeLabelTemplate = bsGlobals.objCommonSettings.RCIMROOT & "\LabelTemplates\" & config.Name & "_nccode.xaml"

    End Sub

    ''' <summary>
    ''' The stored template path when that file exists, otherwise the file of the same name under
    ''' LabelTemplates.
    ''' </summary>
    Private Shared Function TemplateSource(ByVal psTemplate As String) As String
        Return If(IO.File.Exists(psTemplate), psTemplate, bsGlobals.objCommonSettings.RCIMROOT & "\LabelTemplates\" & IO.Path.GetFileName(psTemplate))
    End Function

    ''' <summary>
    ''' The file name of each stored template value is appended to RCIMROOT\LabelTemplates\, so
    ''' both plain names and full paths resolve to that folder.
    ''' </summary>
    Public Shared Sub DeleteConfigurationSupportingFiles(ByRef labelConfig As telnoRia.LabelConfiguration)
        Try
            ' Any exception is swallowed. Files deleted before the failure stay deleted, and the
            ' remaining ones are left in place.
            If IO.File.Exists(bsGlobals.objCommonSettings.RCIMROOT & "\LabelTemplates\" & IO.Path.GetFileName(labelConfig.PartLabelTemplate)) Then
                IO.File.Delete(bsGlobals.objCommonSettings.RCIMROOT & "\LabelTemplates\" & IO.Path.GetFileName(labelConfig.PartLabelTemplate))
            End If

            If IO.File.Exists(bsGlobals.objCommonSettings.RCIMROOT & "\LabelTemplates\" & IO.Path.GetFileName(labelConfig.JobLabelTemplate)) Then
                IO.File.Delete(bsGlobals.objCommonSettings.RCIMROOT & "\LabelTemplates\" & IO.Path.GetFileName(labelConfig.JobLabelTemplate))
            End If

            If IO.File.Exists(bsGlobals.objCommonSettings.RCIMROOT & "\LabelTemplates\" & IO.Path.GetFileName(labelConfig.MaterialLabelTemplate)) Then
                IO.File.Delete(bsGlobals.objCommonSettings.RCIMROOT & "\LabelTemplates\" & IO.Path.GetFileName(labelConfig.MaterialLabelTemplate))
            End If

            If IO.File.Exists(bsGlobals.objCommonSettings.RCIMROOT & "\LabelTemplates\" & IO.Path.GetFileName(labelConfig.ScrapLabelTemplate)) Then
                IO.File.Delete(bsGlobals.objCommonSettings.RCIMROOT & "\LabelTemplates\" & IO.Path.GetFileName(labelConfig.ScrapLabelTemplate))
            End If

            If IO.File.Exists(bsGlobals.objCommonSettings.RCIMROOT & "\LabelTemplates\" & IO.Path.GetFileName(labelConfig.NCCodeLabelTemplate)) Then
                IO.File.Delete(bsGlobals.objCommonSettings.RCIMROOT & "\LabelTemplates\" & IO.Path.GetFileName(labelConfig.NCCodeLabelTemplate))
            End If
        Catch ex As Exception
        End Try

    End Sub
End Class
