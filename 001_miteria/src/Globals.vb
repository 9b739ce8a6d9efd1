''' <summary>
''' The race's course details, filled by Form1 on Load from the first trail of the trail list.
''' </summary>
Public Module Globals
    Public cc As Integer
    Public course_no As Integer
    Public course_name_short As String
    Public year As String
    Public course_folder As String
End Module
