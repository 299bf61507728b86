Imports System.Runtime.InteropServices

''' <summary>
''' GDI font information that System.Drawing does not give: the installed font families with their
''' pitch, family and character set (LoadFonts), and the PANOSE family class of a font.
''' </summary>
Public Module ModFontInformation

    ''' <summary>
    ''' The PANOSE bFamilyType values. PAN_ANY is also returned when the font has no outline
    ''' metrics, so it cannot be classified.
    ''' </summary>
    Public Enum PanoseFontFamilyTypes As Byte
        PAN_ANY = 0
        PAN_NO_FIT = 1
        PAN_FAMILY_TEXT_DISPLAY = 2
        PAN_FAMILY_SCRIPT = 3
        PAN_FAMILY_DECORATIVE = 4
        PAN_FAMILY_PICTORIAL = 5
    End Enum

    ''' <summary>
    ''' In OUTLINETEXTMETRICW the PANOSE structure follows otmSize (4 bytes), the TEXTMETRICW
    ''' (60 bytes) and otmFiller (1 byte), and bFamilyType is its first byte.
    ''' </summary>
    Private Const PanoseFamilyTypeOffset As Integer = 65

    ''' <summary>
    ''' Returns the PANOSE family type of the font, so a pictorial (symbol) font such as Wingdings
    ''' can be told from a text font. The font is selected into the device context of the Graphics
    ''' only for the query, and the context is released again before returning.
    ''' </summary>
    Public Function PanoseFontFamilyType(ByVal G As Graphics, ByVal F As Font) As PanoseFontFamilyTypes
        Dim FamilyType As PanoseFontFamilyTypes = PanoseFontFamilyTypes.PAN_ANY
        Dim hdc As IntPtr = G.GetHdc()
        Dim hFont As IntPtr = F.ToHfont()
        Dim hOldFont As IntPtr = NativeMethods.SelectObject(hdc, hFont)
        Try
            ' The first call, with no buffer, returns the size the metrics need; zero means the
            ' font has no outline (TrueType) metrics.
            Dim MetricsSize As UInteger = NativeMethods.GetOutlineTextMetrics(hdc, 0, IntPtr.Zero)
            If MetricsSize > PanoseFamilyTypeOffset Then
                Dim Buffer As IntPtr = Marshal.AllocHGlobal(CInt(MetricsSize))
                Try
                    If NativeMethods.GetOutlineTextMetrics(hdc, MetricsSize, Buffer) <> 0 Then
                        FamilyType = CType(Marshal.ReadByte(Buffer, PanoseFamilyTypeOffset), PanoseFontFamilyTypes)
                    End If
                Finally
                    Marshal.FreeHGlobal(Buffer)
                End Try
            End If
        Finally
            NativeMethods.SelectObject(hdc, hOldFont)
            NativeMethods.DeleteObject(hFont)
            G.ReleaseHdc(hdc)
        End Try
        Return FamilyType
    End Function

    Public Class NativeMethods

        ''' <summary>
        ''' A class, so it is passed to EnumFontFamiliesEx as a pointer. An empty face name lists
        ''' one entry for every family of the character set in lfCharSet (0 ANSI, 2 symbol).
        ''' </summary>
        <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
        Public Class LOGFONT
            Public lfHeight As Integer
            Public lfWidth As Integer
            Public lfEscapement As Integer
            Public lfOrientation As Integer
            Public lfWeight As Integer
            Public lfItalic As Byte
            Public lfUnderline As Byte
            Public lfStrikeOut As Byte
            Public lfCharSet As Byte
            Public lfOutPrecision As Byte
            Public lfClipPrecision As Byte
            Public lfQuality As Byte
            Public lfPitchAndFamily As Byte
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=32)>
            Public lfFaceName As String
        End Class

        ''' <summary>
        ''' The leading part of the ENUMLOGFONTEXW that EnumFontFamiliesEx hands to its callback.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
        Public Structure ENUMLOGFONT
            Public elfLogFont As LOGFONT
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)>
            Public elfFullName As String
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=32)>
            Public elfStyle As String
        End Structure

        ''' <summary>
        ''' The leading part of the NEWTEXTMETRICEXW that EnumFontFamiliesEx hands to its callback.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
        Public Structure NEWTEXTMETRIC
            Public tmHeight As Integer
            Public tmAscent As Integer
            Public tmDescent As Integer
            Public tmInternalLeading As Integer
            Public tmExternalLeading As Integer
            Public tmAveCharWidth As Integer
            Public tmMaxCharWidth As Integer
            Public tmWeight As Integer
            Public tmOverhang As Integer
            Public tmDigitizedAspectX As Integer
            Public tmDigitizedAspectY As Integer
            Public tmFirstChar As Char
            Public tmLastChar As Char
            Public tmDefaultChar As Char
            Public tmBreakChar As Char
            Public tmItalic As Byte
            Public tmUnderlined As Byte
            Public tmStruckOut As Byte
            Public tmPitchAndFamily As Byte
            Public tmCharSet As Byte
            Public ntmFlags As UInteger
            Public ntmSizeEM As UInteger
            Public ntmCellHeight As UInteger
            Public ntmAvgWidth As UInteger
        End Structure

        ''' <summary>
        ''' Called once for each font found; a non-zero return continues the enumeration.
        ''' </summary>
        Public Delegate Function EnumFontFamExProcDelegate(ByRef lpelfe As ENUMLOGFONT, ByRef lpntme As NEWTEXTMETRIC, ByVal FontType As UInteger, ByVal lParam As IntPtr) As Integer

        <DllImport("gdi32.dll", EntryPoint:="EnumFontFamiliesExW", CharSet:=CharSet.Unicode)>
        Public Shared Function EnumFontFamiliesEx(ByVal hdc As IntPtr, <[In]()> ByVal lpLogfont As LOGFONT, ByVal lpProc As EnumFontFamExProcDelegate, ByVal lParam As IntPtr, ByVal dwFlags As UInteger) As Integer
        End Function

        <DllImport("gdi32.dll", EntryPoint:="GetOutlineTextMetricsW")>
        Public Shared Function GetOutlineTextMetrics(ByVal hdc As IntPtr, ByVal cjCopy As UInteger, ByVal potm As IntPtr) As UInteger
        End Function

        <DllImport("gdi32.dll")>
        Public Shared Function SelectObject(ByVal hdc As IntPtr, ByVal h As IntPtr) As IntPtr
        End Function

        <DllImport("gdi32.dll")>
        Public Shared Function DeleteObject(ByVal ho As IntPtr) As Boolean
        End Function
    End Class
End Module
