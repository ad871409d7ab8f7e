' Shares two public strings, XDRV and XDRVT, with the rest of the program, and INFORMAFW returns a
' fixed text tag.
Imports System.IO.Path
Imports AcadNet = Autodesk.AutoCAD.ApplicationServices
Imports AcadDb = Autodesk.AutoCAD.DatabaseServices
Imports AcadRt = Autodesk.AutoCAD.Runtime
Imports AcadGe = Autodesk.AutoCAD.Geometry
Imports AcadCm = Autodesk.AutoCAD.Colors
Imports AcadEd = Autodesk.AutoCAD.EditorInput
Imports System.Math
Imports System.Drawing.Color
Imports System.Globalization.CultureInfo
Imports System.Windows.Forms

Module ModSONDAGEM
    '
    Public XDRV, XDRVT As String
    '
    Public Function INFORMAFW() As String
        ' The tag starts with a space, so it can be joined directly after other text.
        INFORMAFW = " * (FW80)"
    End Function
    '
End Module
