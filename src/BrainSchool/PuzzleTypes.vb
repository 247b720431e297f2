Namespace BrainSchool
    ''' <summary>
    ''' The keypad and game flags of the Sudoku and Kakuro forms; one object that each form's parts
    ''' share under their own names.
    ''' </summary>
    Public Class ProgramFlags
        Public KeypadIsSticky As Boolean
        Public KeypadIsDraggable As Boolean
        Public AutohideKeypad As Boolean
        Public OkAlwaysClosesKeypad As Boolean
        Public KeypadIsHeavy As Boolean
        Public EditCandidateMode As Boolean
        Public GridNeedsARefresh As Boolean
        Public GameFinishedSuDokuComplete As Boolean
        Public GameFinishedKakuroComplete As Boolean
        Public LevelSelected As Integer
    End Class

    ''' <summary>
    ''' The layout of a puzzle form: QVGA for the small screen (240 pixels), Square for 240 by 240;
    ''' one object that the form's parts share.
    ''' </summary>
    Public Class Orient
        Public QVGA As Boolean
        Public Square As Boolean
    End Class

    ''' <summary>
    ''' One undo step of the Sudoku board.
    ''' </summary>
    Public Structure Und
        Public uType As String
        Public Transform As String
        Public Cells As String
        Public Colors As String
        Public Original As String
        Public Fixed As String
        Public Work1 As String
        Public Work2 As String
        Public Work3 As String
        Public Work4 As String
        Public Work5 As String
        Public Work6 As String
        Public Work7 As String
        Public Work8 As String
        Public Work9 As String
        Public BallOfStringFlagSet As Boolean
    End Structure
End Namespace
