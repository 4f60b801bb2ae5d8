' Stand-in for the board: an ATmega328P with the Arduino bootloader, for running FWU without
' hardware. It is not the bootloader; it answers the bootloader's STK500 version 1 protocol on
' its standard input and output, and socat gives it a serial line:
'   socat pty,link=/dev/ttyACM0,raw,echo=0 EXEC:"mono board.exe"
' It keeps a 32 KiB flash image, erased as 0xFF: pages that are written are stored, and pages
' that are read come from that image, so avrdude's verify compares what was really stored.
Module Board
    Dim input As IO.Stream = Console.OpenStandardInput()
    Dim output As IO.Stream = Console.OpenStandardOutput()
    Dim flash(32767) As Byte
    Dim address As Integer

    Sub Main()
        For i As Integer = 0 To flash.Length - 1
            flash(i) = &HFF
        Next
        Do
            ' Each command is its byte, its parameters, then 0x20: Read takes the 0x20 with the last
            ' parameters.
            Select Case input.ReadByte()
                Case -1
                    Exit Do
                Case &H41
                    ' Hardware version 3, software version 4.4; 0 for any other parameter.
                    Select Case Read(2)(0)
                        Case &H80 : Answer({3})
                        Case &H81, &H82 : Answer({4})
                        Case Else : Answer({0})
                    End Select
                Case &H42
                    Read(21)
                    Answer({})
                Case &H45
                    Read(6)
                    Answer({})
                Case &H55
                    Dim word() As Byte = Read(3)
                    address = (word(0) + word(1) * 256) * 2
                    Answer({})
                Case &H56
                    Read(5)
                    Answer({0})
                Case &H64
                    Dim head() As Byte = Read(3)
                    Dim size As Integer = head(0) * 256 + head(1)
                    Array.Copy(Read(size + 1), 0, flash, address, size)
                    Answer({})
                Case &H74
                    Dim head() As Byte = Read(4)
                    Dim page(head(0) * 256 + head(1) - 1) As Byte
                    Array.Copy(flash, address, page, 0, page.Length)
                    Answer(page)
                Case &H75
                    Read(1)
                    Answer({&H1E, &H95, &HF})
                Case Else
                    ' 0x30 get sync, 0x50 enter and 0x51 leave programming mode: no parameters.
                    Read(1)
                    Answer({})
            End Select
        Loop
    End Sub

    Function Read(count As Integer) As Byte()
        Dim data(count - 1) As Byte
        For i As Integer = 0 To count - 1
            Dim value As Integer = input.ReadByte()
            If value = -1 Then End
            data(i) = value
        Next
        Return data
    End Function

    Sub Answer(data() As Byte)
        output.WriteByte(&H14)
        output.Write(data, 0, data.Length)
        output.WriteByte(&H10)
        output.Flush()
    End Sub
End Module
