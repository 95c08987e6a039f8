' Builds a one-row DataTable of up to seven image files as byte arrays, for use as an image source
' in a report. Callers set Class_1_Path through Class_7_Path in shared state and then call
' ImageTable. ImageTable reads each set path through GetFileStream into the matching column and
' clears that path afterwards. Because the paths are shared and cleared on use, each path that is
' set applies to a single ImageTable call, and concurrent callers share the same seven slots.
Imports System.Data
Imports System.IO

Public NotInheritable Class CrystalAddImages

    ''' <summary>
    ''' An empty string marks that column as having no image, and ImageTable resets each field it
    ''' uses back to empty.
    ''' </summary>
    Private Shared _class_1 As String = ""
    Private Shared _class_2 As String = ""
    Private Shared _class_3 As String = ""
    Private Shared _class_4 As String = ""
    Private Shared _class_5 As String = ""
    Private Shared _class_6 As String = ""
    Private Shared _class_7 As String = ""

    Public Shared Property Class_1_Path As String
        Get
            Return _class_1
        End Get
        Set(ByVal value As String)
            _class_1 = value
        End Set
    End Property
    Public Shared Property Class_2_Path As String
        Get
            Return _class_2
        End Get
        Set(ByVal value As String)
            _class_2 = value
        End Set
    End Property
    Public Shared Property Class_3_Path As String
        Get
            Return _class_3
        End Get
        Set(ByVal value As String)
            _class_3 = value
        End Set
    End Property
    Public Shared Property Class_4_Path As String
        Get
            Return _class_4
        End Get
        Set(ByVal value As String)
            _class_4 = value
        End Set
    End Property
    Public Shared Property Class_5_Path As String
        Get
            Return _class_5
        End Get
        Set(ByVal value As String)
            _class_5 = value
        End Set
    End Property
    Public Shared Property Class_6_Path As String
        Get
            Return _class_6
        End Get
        Set(ByVal value As String)
            _class_6 = value
        End Set
    End Property
    Public Shared Property Class_7_Path As String
        Get
            Return _class_7
        End Get
        Set(ByVal value As String)
            _class_7 = value
        End Set
    End Property

    Public Shared Function ImageTable() As DataTable
        Dim dt As DataTable = Nothing
        Dim dr As DataRow = Nothing

        Try
            dt = New DataTable
            With dt
                .TableName = "Images"
                ' Every column holds a Byte array, and the columns are filled by position below,
                ' so index 0 maps to Class_1 and so on up to index 6 for Class_7.
                .Columns.Add("Class_1", Type.GetType("System.Byte[]"))
                .Columns.Add("Class_2", Type.GetType("System.Byte[]"))
                .Columns.Add("Class_3", Type.GetType("System.Byte[]"))
                .Columns.Add("Class_4", Type.GetType("System.Byte[]"))
                .Columns.Add("Class_5", Type.GetType("System.Byte[]"))
                .Columns.Add("Class_6", Type.GetType("System.Byte[]"))
                .Columns.Add("Class_7", Type.GetType("System.Byte[]"))
            End With

            dr = dt.NewRow

            ' A path left empty leaves its cell DBNull in the row. A path that cannot be read
            ' throws, and both the failing path and the later ones keep their values.
            If _class_1.Equals("") = False Then
                dr(0) = GetFileStream(_class_1)
                _class_1 = ""
            End If
            If _class_2.Equals("") = False Then
                dr(1) = GetFileStream(_class_2)
                _class_2 = ""
            End If
            If _class_3.Equals("") = False Then
                dr(2) = GetFileStream(_class_3)
                _class_3 = ""
            End If
            If _class_4.Equals("") = False Then
                dr(3) = GetFileStream(_class_4)
                _class_4 = ""
            End If
            If _class_5.Equals("") = False Then
                dr(4) = GetFileStream(_class_5)
                _class_5 = ""
            End If
            If _class_6.Equals("") = False Then
                dr(5) = GetFileStream(_class_6)
                _class_6 = ""
            End If
            If _class_7.Equals("") = False Then
                dr(6) = GetFileStream(_class_7)
                _class_7 = ""
            End If
            dt.Rows.Add(dr)
            Return dt
        Catch ex As Exception
            ' Any failure is rethrown as a new Exception with the same message, carrying the
            ' original as its inner exception.
            Throw New Exception(ex.Message, ex)
        Finally
            If dr IsNot Nothing Then
                dr = Nothing
            End If

            If dt IsNot Nothing Then
                dt.Dispose()
                dt = Nothing
            End If
        End Try
    End Function

    Private Shared Function GetFileStream(ByVal fileName As String) As Byte()
        ' The file is opened read-only while other readers are still allowed, and its whole length
        ' is read at once. CInt throws OverflowException for files longer than Integer.MaxValue
        ' bytes.
        Dim BinReader As BinaryReader = New BinaryReader(File.Open(fileName, FileMode.Open, FileAccess.Read, FileShare.Read))

        Try
            Return BinReader.ReadBytes(CInt(BinReader.BaseStream.Length))
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        Finally
            ' Closing the reader also closes the underlying file stream, so the file is released
            ' on both success and failure.
            BinReader.Close()
            BinReader = Nothing
        End Try
    End Function

End Class
