' Stand-in for the host's J2Resources library: the names of its images, which are blank placeholders here.
Namespace J2Resources
    Public Enum enumImages
        Notes__13x13
        Notes__answer_
        CodeEditor2__13x13
    End Enum
End Namespace
