''' <summary>
''' Lets a frame be read from a binary reader and written back as bytes.
''' </summary>
Public Interface IV2Frame

    ''' <summary>
    ''' Returns True when a valid frame can be read from the reader.
    ''' </summary>
    Function CheckForValidFrame(ByVal br As System.IO.BinaryReader) As Boolean
    Function GetFrameData() As Byte()
End Interface
