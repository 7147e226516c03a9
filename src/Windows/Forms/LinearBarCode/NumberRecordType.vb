' Integer pair of Base and Number with sequential layout, keeping declared field order in memory.
Imports System.Runtime.InteropServices

Namespace Windows.Forms.LinearBarCode
    <StructLayout(LayoutKind.Sequential)> Friend Structure NumberRecordType
        Dim [Base] As Integer
        Dim Number As Integer
    End Structure
End Namespace
