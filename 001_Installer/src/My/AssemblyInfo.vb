Option Strict On
Option Explicit On

Imports System.Reflection
Imports System.Runtime.CompilerServices

' The title is the caption of the result dialogs (My.Application.Info.Title).
<Assembly: AssemblyTitle("Installer")>
' The tests drive the default instance of frmMain (My.Forms) as the program does.
<Assembly: InternalsVisibleTo("Installer.Tests")>
