''' <summary>
''' Holds settings and paths shared as global fields between the forms.
''' </summary>
Module Module1

    'Form1・Form2 で共有する設定値
    Public asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
    Public myPass, myPrg, FolderName, file1, file2, prnName, SetName As String

End Module
