' Stand-in for the FastReport report engine, which can't be had here; it is not the real library
' and renders no report template. It has only the members that QUAVOVIK calls: Load reads the
' template file, RegisterData registers each table of a DataSet as a data source, and Show lists
' in the PreviewControl the report's parameters (titles and criteria text) and the rows of the
' enabled data sources; Design shows the same view in a modal window.

Namespace FastReport

    <Flags>
    Public Enum PreviewButtons
        None = 0
        Print = 1
        Find = 2
        Zoom = 4
        Outline = 8
        PageSetup = 16
        Edit = 32
        Watermark = 64
        Navigator = 128
        Close = 256
    End Enum

    Public Class Report
        Implements IDisposable

        Private ReadOnly m_sources As New List(Of Data.DataComponentBase)
        Private ReadOnly m_parameters As New List(Of KeyValuePair(Of String, Object))

        Public Property FileName As String
        Public Property Template As String
        Public Property Preview As Preview.PreviewControl

        Public Sub Load(fileName As String)
            Me.FileName = fileName
            Template = IO.File.ReadAllText(fileName)
        End Sub

        Public Sub RegisterData(ds As DataSet)
            For Each t As DataTable In ds.Tables
                m_sources.Add(New Data.DataComponentBase(t))
            Next
        End Sub

        Public Function GetDataSource(name As String) As Data.DataComponentBase
            Return m_sources.FirstOrDefault(Function(s) s.Name = name)
        End Function

        ' A parameter that does not exist yet is created.
        Public Sub SetParameterValue(name As String, value As Object)
            m_parameters.RemoveAll(Function(p) p.Key = name)
            m_parameters.Add(New KeyValuePair(Of String, Object)(name, value))
        End Sub

        Public Sub Show()
            If Preview Is Nothing Then Preview = New Preview.PreviewControl
            Preview.Fill(m_parameters, m_sources.Where(Function(s) s.Enabled))
        End Sub

        Public Sub Design()
            Using f As New Form With {.Text = "Report: " & FileName, .Size = New Size(800, 600)}
                Dim view As New Preview.PreviewControl With {.Dock = DockStyle.Fill}
                f.Controls.Add(view)
                view.Fill(m_parameters, m_sources.Where(Function(s) s.Enabled))
                f.ShowDialog()
            End Using
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            m_sources.Clear()
        End Sub
    End Class

End Namespace

Namespace FastReport.Data

    Public Class DataComponentBase
        Public ReadOnly Property Name As String
        Public ReadOnly Property Table As DataTable
        Public Property Enabled As Boolean

        Friend Sub New(table As DataTable)
            Me.Table = table
            Name = table.TableName
        End Sub
    End Class

End Namespace

Namespace FastReport.Utils

    Public Enum UIStyle
        Office2007Silver
    End Enum

End Namespace

Namespace FastReport.Preview

    Public Class PreviewControl
        Inherits UserControl

        Public Property Buttons As PreviewButtons
        Public Property PageOffset As Point
        Public Property UIStyle As Utils.UIStyle

        Public ReadOnly Property Header As New Label With {.Dock = DockStyle.Top, .AutoSize = True, .Padding = New Padding(10)}
        Public ReadOnly Property Rows As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}

        Public Sub New()
            Controls.Add(Rows)
            Controls.Add(Header)
        End Sub

        ' One line per parameter (the criteria text split at "|"), then the rows.
        Friend Sub Fill(parameters As IEnumerable(Of KeyValuePair(Of String, Object)), sources As IEnumerable(Of Data.DataComponentBase))
            Header.Text = String.Join(Environment.NewLine, parameters.Select(Function(p) Convert.ToString(p.Value).Replace("|", Environment.NewLine)))
            Rows.DataSource = sources.Select(Function(s) s.Table).FirstOrDefault()
        End Sub
    End Class

End Namespace
