Imports System.String
Imports System.Char
Imports System.Management
Imports System.Net.Sockets
Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip

Partial Public Class Utility


End Class
