' Stand-in for ASCOM.Utilities.Util of the ASCOM platform: angle text and Julian dates, from
' standard formulas.
Imports System.Text.RegularExpressions

Namespace ASCOM.Utilities

    Public Class Util

        ''' <summary>
        ''' Reads degrees, minutes and seconds from text such as "+076*55:33#" (76.9258); any
        ''' non-digit separates the fields, and a minus sign makes the result negative.
        ''' </summary>
        Public Function DMSToDegrees(ByVal DMS As String) As Double
            Dim Fields As MatchCollection = Regex.Matches(DMS, "[0-9]+(\.[0-9]+)?")
            Dim Degrees As Double = 0.0
            For Field As Integer = 0 To Math.Min(Fields.Count, 3) - 1
                Degrees += Double.Parse(Fields(Field).Value, Globalization.CultureInfo.InvariantCulture) / (60 ^ Field)
            Next
            If DMS.Contains("-") Then Degrees = -Degrees
            Return Degrees
        End Function

        ''' <summary>
        ''' Writes degrees (or hours) as e.g. "14:07:53.0": a two-digit first field, the given
        ''' delimiters and seconds decimals, a minus sign for negatives, and the carry when the
        ''' seconds round up to 60.
        ''' </summary>
        Public Function DegreesToDMS(ByVal Degrees As Double, ByVal DegDelim As String, ByVal MinDelim As String, ByVal SecDelim As String, ByVal SecDecimalDigits As Integer) As String
            Dim Sign As String = If(Degrees < 0, "-", "")
            ' Rounds once, in units of the last decimal shown, so that 59.96 s carries into the minutes.
            Dim Units As Double = 3600 * 10 ^ SecDecimalDigits
            Dim Total As Double = Math.Round(Math.Abs(Degrees) * Units)
            Dim Whole As Double = Math.Floor(Total / Units)
            Dim Minutes As Double = Math.Floor((Total - Whole * Units) / (Units / 60))
            Dim Seconds As Double = (Total - Whole * Units - Minutes * Units / 60) / 10 ^ SecDecimalDigits
            Dim SecFormat As String = "00" & If(SecDecimalDigits > 0, "." & New String("0"c, SecDecimalDigits), "")
            Return Sign & Whole.ToString("00") & DegDelim & Minutes.ToString("00") & MinDelim & _
                   Seconds.ToString(SecFormat, Globalization.CultureInfo.InvariantCulture) & SecDelim
        End Function

        ''' <summary>
        ''' The Julian date of a UTC date: OLE Automation day 0 (30 Dec 1899, 00:00) is JD 2415018.5.
        ''' </summary>
        Public Function DateUTCToJulian(ByVal DateUTC As Date) As Double
            Return DateUTC.ToOADate() + 2415018.5
        End Function
    End Class
End Namespace
