''' <summary>
''' Subclasses decide where label data goes; jobData is ByRef, so an override may replace the
''' caller's object.
''' </summary>
Public MustInherit Class LabelOutput
    Implements telnoRia.ILabelOutput

    ''' <summary>Send Label Output Information to the Appropriate Place</summary>
    ''' <param name="jobData">Job Information to use to populate the labels.</param>
    ''' <param name="continuousJobID">Will be Zero if this is not a continuous job.</param>
    Public MustOverride Sub OutputLabelData(ByRef jobData As JobData, ByVal continuousJobID As Integer) Implements ILabelOutput.OutputLabelData

End Class
