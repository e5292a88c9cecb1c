' Declares a module holding one Integer field and two String fields, with strict type checking.
Option Explicit On
Option Strict On

Module UIEngine


    ''' <summary>
    ''' Dim at module level makes each field private to UIEngine.
    ''' </summary>
    Dim mem_perc As Integer
    Dim mem_total As String
    Dim mem_avail As String

End Module
