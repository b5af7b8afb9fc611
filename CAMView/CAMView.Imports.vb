Imports CAMView.GCodeCreatorEx
Imports System.xml
Imports CAMView.GCodeCreatorEx.Legacy
Imports CAMView.CAMView
Imports System.Net.Sockets

Partial Public Class CAMView
    Inherits Form

End Class
