' Keeps named string options in a shared DataSet that is loaded from and saved to an XML file.
' Initialize must run before any other member, because every other member uses the DataSet it
' creates. Reads and SetOption work only on the in-memory ConfigValues table, so nothing reaches
' disk until Store is called. Each lookup filters the table's DefaultView by option name and uses
' the first matching row.
Imports System.Data
Imports System.IO


Public Class ConfigOpt


    ''' <summary>
    ''' Shared by every caller in the process, and Nothing until Initialize runs.
    ''' </summary>
    Private Shared DSoptions As DataSet
    Private Shared mConfigFileName As String


    Public Shared ReadOnly Property ConfigFileName() As String
        Get
            Return mConfigFileName
        End Get
    End Property


    Public Shared Sub Initialize(ByVal ConfigFile As String)

        mConfigFileName = ConfigFile
        DSoptions = New DataSet("ConfigOpt")
        ' A missing file is not an error: the options start empty, and the name is still
        ' remembered for a later Store.
        If File.Exists(ConfigFile) Then
            DSoptions.ReadXml(ConfigFile)
        End If
        ' Every lookup reads the ConfigValues table by name, so a file without it, such as one
        ' stored before any option was set, gets an empty one.
        If DSoptions.Tables("ConfigValues") Is Nothing Then
            Dim dtNewT As DataTable
            dtNewT = New DataTable("ConfigValues")
            dtNewT.Columns.Add("OptionName", Type.GetType("System.String"))
            dtNewT.Columns.Add("OptionValue", Type.GetType("System.String"))
            DSoptions.Tables.Add(dtNewT)
        End If

    End Sub


    Public Shared Sub Store()
        Store(mConfigFileName)
    End Sub


    Public Shared Sub Store(ByVal ConfigFile As String)
        ' Remembering the name here makes later calls to Store() without an argument write to this
        ' file too.
        mConfigFileName = ConfigFile
        DSoptions.WriteXml(ConfigFile)
    End Sub


    Public Shared Function GetOption(ByVal OptionName As String) As String

        Dim DVoptions As DataView
        Dim _option As String
        DVoptions = DSoptions.Tables("ConfigValues").DefaultView
        DVoptions.RowFilter = "OptionName='" & OptionName & "'"
        If DVoptions.Count > 0 Then
            Try
                ' A DBNull value cannot convert to String and raises InvalidCastException, so it
                ' reads as an empty string, the same as a missing option.
                _option = DVoptions(0)("OptionValue")
            Catch ex As InvalidCastException
                _option = ""
            Catch ex As FormatException
                _option = ""
            End Try
        Else
            Return ""
        End If
        Return _option
    End Function


    Public Shared Function GetOptionInt(ByVal OptionName As String) As Integer

        Dim DVoptions As DataView
        Dim _option As Integer
        DVoptions = DSoptions.Tables("ConfigValues").DefaultView
        DVoptions.RowFilter = "OptionName='" & OptionName & "'"
        If DVoptions.Count > 0 Then
            Try
                ' A stored "42" gives 42, while a non-numeric value such as "abc" raises
                ' FormatException and gives 0, the same as a missing option.
                _option = Integer.Parse(DVoptions(0)("OptionValue"))
            Catch ex As InvalidCastException
                _option = 0
            Catch ex As FormatException
                _option = 0
            End Try
        Else
            Return 0
        End If
        Return _option
    End Function


    Public Shared Function GetOptionBoolean(ByVal OptionName As String) As Integer

        Dim DVoptions As DataView
        Dim _option As Integer
        DVoptions = DSoptions.Tables("ConfigValues").DefaultView
        DVoptions.RowFilter = "OptionName='" & OptionName & "'"
        If DVoptions.Count > 0 Then
            Try
                ' The parsed Boolean is stored in an Integer, so "True" gives -1 and "False" gives
                ' 0, and text such as "yes" fails to parse and also gives 0.
                _option = Boolean.Parse(DVoptions(0)("OptionValue"))
            Catch ex As InvalidCastException
                _option = 0
            Catch ex As FormatException
                _option = 0
            End Try
        Else
            Return 0
        End If
        Return _option
    End Function


    Public Shared Sub SetOption(ByVal OptionName As String, ByVal OptionValue As String)

        Dim dtNewR As DataRow
        Dim DVoptions As DataView
        DVoptions = DSoptions.Tables("ConfigValues").DefaultView
        DVoptions.RowFilter = "OptionName='" & OptionName & "'"
        ' Only the first matching row is updated, and a name not yet present gets a new row.
        If DVoptions.Count > 0 Then
            DVoptions(0)("OptionValue") = OptionValue
        Else
            dtNewR = DSoptions.Tables("ConfigValues").NewRow
            dtNewR("OptionName") = OptionName
            dtNewR("OptionValue") = OptionValue
            DSoptions.Tables("ConfigValues").Rows.Add(dtNewR)
        End If
    End Sub


End Class
