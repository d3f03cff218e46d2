Option Strict On
Option Explicit On

Public Class clsColumnCounter

    ''' <summary>
    ''' The Static counter lives for the life of this instance and is shared by all its calls. For
    ''' example, init with 5 returns 5, the next plain call returns 6, and a preserve call then
    ''' returns 6 again.
    ''' </summary>
    Public Function ColumnCounter( _
    Optional ByVal bInitializeCounter As Boolean = False, _
    Optional ByVal nIntialValue As Integer = 0, _
    Optional ByVal bPreserveExistingValue As Boolean = False _
    ) As Integer

        'used to control the ordering of IDs in the "DrawingYYYYYValue" table.  this is used in scenarios where you will be shipping the customer
        'macros to build parts and nests (listsqrfetch, rc2cut, advanced nest) as well as drawings that need to be parsed for values that
        'populate that table and need to be output to a sqr including nc file info.  this allows you to move variables to the end of the table by giving them
        'a larger id number so that you are not attempting to write to a column and insert values in a column where the column was not necessarily formatted
        'in the proper string() format.  

        Static nCounter As Integer


        ' When this is True, bPreserveExistingValue is ignored.
        If bInitializeCounter Then

            'this is set in the call so you can provide your own intialization value
            nCounter = nIntialValue

        ElseIf Not bInitializeCounter And Not bPreserveExistingValue Then

            nCounter = nCounter + 1

        End If

        Return nCounter

    End Function

End Class
