Namespace Global.VCardConverter.CSVConverterShared

    ''' <summary>
    ''' CSV reading and writing as RFC 4180 has it: fields split at commas and records at line
    ''' breaks, and a field in quotes may hold commas, line breaks and doubled quotes.
    ''' </summary>
    Public Class CSVConvert

        ''' <summary>
        ''' The records of the text, each a list of its fields; blank lines are passed over.
        ''' </summary>
        Public Function ReadRecords(text As String) As List(Of List(Of String))
            Dim records As New List(Of List(Of String))
            Dim record As New List(Of String)
            Dim field As New StringBuilder
            Dim quoted As Boolean = False
            Dim endRecord = Sub()
                                record.Add(field.ToString())
                                field.Clear()
                                If record.Count > 1 OrElse record(0) <> "" Then records.Add(record)
                                record = New List(Of String)
                            End Sub
            Dim index As Integer = 0
            While index < text.Length
                Dim c As Char = text(index)
                If quoted Then
                    If c <> """"c Then
                        field.Append(c)
                    ElseIf index + 1 < text.Length AndAlso text(index + 1) = """"c Then
                        field.Append(c)
                        index += 1
                    Else
                        quoted = False
                    End If
                ElseIf c = """"c Then
                    quoted = True
                ElseIf c = ","c Then
                    record.Add(field.ToString())
                    field.Clear()
                ElseIf c = vbCr OrElse c = vbLf Then
                    If c = vbCr AndAlso index + 1 < text.Length AndAlso text(index + 1) = vbLf Then index += 1
                    endRecord()
                Else
                    field.Append(c)
                End If
                index += 1
            End While
            endRecord()
            Return records
        End Function

        ''' <summary>
        ''' One record: the fields joined by commas, each quoted where it needs it.
        ''' </summary>
        Public Function WriteRecord(fields As IEnumerable(Of String)) As String
            Return String.Join(",", fields.Select(AddressOf QuoteField))
        End Function

        ''' <summary>
        ''' The field in quotes, its quotes doubled, where it holds a comma, a quote or a line break.
        ''' </summary>
        Public Function QuoteField(field As String) As String
            If field.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) < 0 Then Return field
            Return """" & field.Replace("""", """""") & """"
        End Function

    End Class

End Namespace
