' Builds a PDF of a sudoku puzzle in the system temporary folder and returns its path. The
' constructor captures the executing assembly's file name, and creaPdfSudoku combines it with the
' process id and a per-instance counter to name each file. creaPdfSudoku binds an iTextSharp
' Document to a FileStream and writes metadata, a title and a timestamp. It then lays out the grid
' as an outer table of region tables filled from the puzzle's jagged array, or writes a message
' when there is no puzzle. On DocumentException it returns "--" instead of a path.
Imports itextsharp.text
Imports itextsharp.text.pdf
Imports System.IO
Imports System.Reflection

''' <summary>
''' Permite crear archivos PDF para Sudoku. Las especificaciones del archivo PDF se recogen en la
''' clase Sudoku. Este objeto crea archivos en el directorio temporal
''' </summary>
Public Class CreadorPDF

    ' el nombre del ensamblado
    Private assyName As String
    Private assyVersion As String

    ' generador aleatorio
    Private rnd As New Random

    ' el índice del archivo
    Private fileindex As Integer = 0

    Sub New()
        ' CodeBase is a URI string, and GetFileName keeps only its last segment, the assembly's
        ' file name, for use in output names.
        assyName = Path.GetFileName(Assembly.GetExecutingAssembly().GetName().CodeBase.ToString())
        assyVersion = Assembly.GetExecutingAssembly().GetName().Version.ToString()

    End Sub
    ''' <summary>
    ''' Crea un archivo PDF para el sudoku proporcionado
    ''' </summary>
    ''' <param name="sudoku">El sudoku</param>
    ''' <returns>El archivo PDF</returns>
    Public Function creaPdfSudoku(ByVal sudoku As FenlaZo_Sudoku) As String
        Dim processID As Integer = System.Diagnostics.Process.GetCurrentProcess().Id
        ' Names take the form assembly-process-counter.pdf. The process id keeps concurrent runs
        ' apart, and the counter, incremented just after, keeps calls on this instance apart: the
        ' third call yields a name ending in -3.pdf. FileMode.Create below overwrites any existing
        ' file with the same name.
        Dim nombreArchivo As String = Path.Combine(Path.GetTempPath(), [String].Format("{0}-{1}-{2}.pdf", assyName, processID, fileindex + 1))
        fileindex += 1

        'Creamos el documento
        Dim flujo As FileStream = Nothing
        Try
            Dim documentoPdf As New Document

            ' asociamos el escritor
            flujo = New FileStream(nombreArchivo, FileMode.Create)
            ' The writer is attached before Open so that everything added afterwards is written
            ' into flujo.
            PdfWriter.GetInstance(documentoPdf, flujo)

            'especificamos los meta-datos
            documentoPdf.AddTitle("FenlaZo")
            ' These metadata calls come before Open so that they are included in the document
            ' information.
            documentoPdf.AddSubject("Sudoku")
            documentoPdf.AddKeywords("Sudoku")
            documentoPdf.AddCreator("Ensamblado .NET: " & assyName)
            documentoPdf.AddAuthor("Marta Ruiz")
            documentoPdf.AddProducer()

            documentoPdf.Open()

            Dim titulo As Font = FontFactory.GetFont("Times-BoldItalic", 28)
            Dim subtitulo As Font = FontFactory.GetFont("Helvetica", 18)
            Dim generado As Font = FontFactory.GetFont("Helvetica-Oblique", 12)
            Dim pie As Font = FontFactory.GetFont("Helvetica", 8)
            Dim link As Font = FontFactory.GetFont("Helvetica", 10, Font.UNDERLINE, New BaseColor(0, 0, 255))


            ' espacio
            documentoPdf.Add(New Paragraph(vbCr & vbCr & vbCr))

            documentoPdf.Add( _
              New Paragraph(New Chunk("FenlaZo", titulo)) _
            )

            ' Date and time are formatted with the current culture, and the trailing vbCr adds an
            ' extra break after the line.
            Dim texto As String = [String].Format("{0}, a las {1}" & vbCr, DateTime.Now.ToString("dddd, dd MMMM, yyyy"), DateTime.Now.ToString("hh:mm:ss tt zzzz"))
            documentoPdf.Add( _
               New Paragraph(New Chunk(texto, generado)) _
            )

            ' Ponemos el sudoku
            If sudoku.getProblema() IsNot Nothing Then
                ' The problem is indexed as problema(row)(column), and 0 marks an empty cell.
                Dim problema As Integer()() = sudoku.getProblema()

                ' añadimos el sudoku
                Dim porcentajeAncho As Integer
                ' Width grows with the side of the grid so that larger puzzles take more of the
                ' page; a 9-row puzzle takes 60 percent.
                Select Case sudoku.getNumeroFilas()
                    Case 4
                        porcentajeAncho = 25
                    Case 6
                        porcentajeAncho = 40
                    Case 9
                        porcentajeAncho = 60
                    Case 12
                        porcentajeAncho = 80
                    Case 16
                        porcentajeAncho = 90
                End Select

                ' dimensiones de la tabla grande
                Dim table As New PdfPTable(sudoku.numeroFilasRegion)
                ' The outer table has one column per row of a region, so each of its rows holds
                ' that many region blocks.
                table.WidthPercentage = porcentajeAncho
                table.DefaultCell.BorderWidth = 1.2F
                table.DefaultCell.Padding = 0.8F

                Dim numeroFilaBloque As Integer, numeroColumnaBloque As Integer
                Dim fila As Integer, columna As Integer
                Dim valor As String
                Dim bloqueSudoku As PdfPTable
                ' Despite the names, the outer loop walks rows of blocks and the inner loop walks
                ' the blocks within a row. With regions of 2 rows by 3 columns, a 6x6 grid has 3
                ' rows of 2 blocks, and block (1,1) at fila 0, columna 2 reads problem cell row 2,
                ' column 5.
                For numeroColumnaBloque = 0 To sudoku.numeroColumnasRegion - 1
                    For numeroFilaBloque = 0 To sudoku.numeroFilasRegion - 1
                        ' a partir de aquí tenemos ya un bloque
                        bloqueSudoku = New PdfPTable(sudoku.numeroColumnasRegion)
                        bloqueSudoku.DefaultCell.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                        bloqueSudoku.DefaultCell.VerticalAlignment = PdfPCell.ALIGN_MIDDLE
                        bloqueSudoku.DefaultCell.MinimumHeight = 30.0F

                        For fila = 0 To sudoku.numeroFilasRegion - 1
                            For columna = 0 To sudoku.numeroColumnasRegion - 1

                                ' posición en el problema
                                Dim filaProblema As Integer = (numeroColumnaBloque * sudoku.numeroFilasRegion) + fila
                                Dim columnaProblema As Integer = (numeroFilaBloque * sudoku.numeroColumnasRegion) + columna


                                ' valor en el problema
                                If problema(filaProblema)(columnaProblema) = 0 Then
                                    ' Zero is printed as a blank cell rather than as a digit.
                                    valor = " "
                                Else
                                    valor = CStr(problema(filaProblema)(columnaProblema))
                                End If

                                ' imprimimos el valor
                                bloqueSudoku.AddCell(New Phrase(New Chunk(valor, subtitulo)))
                            Next
                        Next
                        ' añadimos el bloque a la tabla
                        table.AddCell(bloqueSudoku)
                    Next
                Next

                documentoPdf.Add( _
                     New Paragraph(vbCr & vbCr & vbCr) _
                )

                ' The spacing paragraph added just before the table pushes the grid further down
                ' the page.
                documentoPdf.Add(table)

                documentoPdf.Add( _
                     New Paragraph(vbCr) _
                )

            Else
                ' When there is no problem, the page carries only the title, the timestamp and
                ' this message.
                texto = "No ha sido posible generar el sudoku."
                Dim msg As New Paragraph(New Chunk(texto, generado))
                msg.SetLeading(14, 14)
                documentoPdf.Add(msg)
            End If

            ' Close completes the PDF. When a DocumentException is thrown earlier, Close is
            ' skipped and the Finally block still releases the stream.
            documentoPdf.Close()
        Catch de As DocumentException
            Console.Error.WriteLine(de.StackTrace)
            Console.Error.WriteLine(de.Message)
            ' "--" replaces the path so the caller receives a marker instead of the name of a
            ' possibly incomplete file.
            nombreArchivo = "--"
        Finally
            ' If the document fails before Close, the file is still open here: release it.
            If flujo IsNot Nothing Then flujo.Dispose()
        End Try

        ' Nothing here deletes the file, so the temporary PDF stays in place after the path is
        ' returned.
        Return nombreArchivo
    End Function


End Class
