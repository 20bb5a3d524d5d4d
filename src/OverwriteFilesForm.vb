''' <summary>
''' Lists the files that Save All would overwrite; OK lets it go ahead, Cancel stops it.
''' </summary>
Public Class OverwriteFilesForm

End Class
