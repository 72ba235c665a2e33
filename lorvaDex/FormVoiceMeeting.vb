' Declares an empty class after importing zip, compression, SQL, charting and PDF namespaces.
Option Explicit On
Imports Xceed.Zip
Imports Xceed.FileSystem

Imports Xceed.Compression
Imports Xceed.Compression.Formats

Imports System.Data.SqlClient
Imports ZedGraph
Imports O2S.Components.PDFRender4NET
Imports DevComponents.DotNetBar.Controls

Public Class FormVoiceMeeting

End Class
