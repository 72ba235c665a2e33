' Stand-in for DevComponents AdvTree: a tree view whose nodes carry cells (shown after the node text).
Imports System.ComponentModel
Imports System.Text.RegularExpressions

Namespace DevComponents.AdvTree

    Public Class CellImages
        Public Property Image As Image
    End Class

    Public Class Cell
        Inherits Component
        Private _text As String = ""
        Friend Owner As Node
        ''' <summary>
        ''' Editable is only stored here, so no cell can be edited in place, unlike AdvTree.
        ''' </summary>
        Public Property Editable As Boolean
        Public ReadOnly Property Images As New CellImages
        Public Property StyleNormal As DevComponents.DotNetBar.ElementStyle
        Public Property TextMarkupEnabled As Boolean

        Public Sub New()
        End Sub

        Public Sub New(text As String)
            _text = text
        End Sub

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = value
                If Owner IsNot Nothing Then Owner.ShowText()
            End Set
        End Property

        ' The text without its markup tags.
        Friend Function Plain() As String
            Return If(TextMarkupEnabled, Regex.Replace(_text, "<[^>]*>", ""), _text)
        End Function
    End Class

    Public Class CellCollection
        Inherits List(Of Cell)
        Friend Owner As Node

        Public Shadows Sub Add(c As Cell)
            MyBase.Add(c)
            c.Owner = Owner
            Owner.ShowText()
        End Sub
    End Class

    ' A tree node; Cells(0) holds the node's own text.
    Public Class Node
        Inherits TreeNode
        Public ReadOnly Property Cells As New CellCollection

        Public Sub New()
            Cells.Owner = Me
            Cells.Add(New Cell)
        End Sub

        Public Sub New(text As String)
            Me.New()
            Me.Text = text
        End Sub

        Public Shadows Property Text As String
            Get
                Return Cells(0).Text
            End Get
            Set(value As String)
                Cells(0).Text = value
            End Set
        End Property

        ' One line: a tree row draws no line breaks.
        Friend Sub ShowText()
            ' Each row shows a single plain line. The non-empty cells are joined by two spaces,
            ' markup tags are removed when TextMarkupEnabled is set, and line breaks become two
            ' spaces. AdvTree instead draws each cell in its own column and renders the markup.
            MyBase.Text = Regex.Replace(String.Join("  ", Cells.Select(Function(c) c.Plain()).Where(Function(s) s <> "")), "\s*[\r\n]+\s*", "  ")
        End Sub

        Public Shadows ReadOnly Property Nodes As NodeCollection
            Get
                Return New NodeCollection(MyBase.Nodes)
            End Get
        End Property

        Public Shadows ReadOnly Property Parent As Node
            Get
                Return TryCast(MyBase.Parent, Node)
            End Get
        End Property

        Public Property Expanded As Boolean
            Get
                Return IsExpanded
            End Get
            Set(value As Boolean)
                If value Then Expand() Else Collapse()
            End Set
        End Property
    End Class

    Public Class NodeCollection
        Implements IEnumerable
        Private ReadOnly _c As TreeNodeCollection

        Friend Sub New(c As TreeNodeCollection)
            _c = c
        End Sub

        Default Public ReadOnly Property Item(i As Integer) As Node
            Get
                Return DirectCast(_c(i), Node)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _c.Count
            End Get
        End Property

        Public Function Add(n As Node) As Integer
            Return _c.Add(n)
        End Function

        Public Sub AddRange(nodes As Node())
            _c.AddRange(nodes)
        End Sub

        Public Sub Insert(i As Integer, n As Node)
            _c.Insert(i, n)
        End Sub

        Public Sub Remove(n As Node)
            _c.Remove(n)
        End Sub

        Public Sub Clear()
            _c.Clear()
        End Sub

        Public Function IndexOf(n As Node) As Integer
            Return _c.IndexOf(n)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _c.GetEnumerator()
        End Function
    End Class

    Public Class NodeConnector
        Inherits Component
        Public Property LineColor As Color = Color.Gray
    End Class

    Public Class AdvTreeNodeEventArgs
        Inherits EventArgs
        Public ReadOnly Property Node As Node

        Public Sub New(node As Node)
            Me.Node = node
        End Sub
    End Class

    Public Class AdvTree
        Inherits TreeView
        Implements ISupportInitialize
        Public ReadOnly Property BackgroundStyle As New DevComponents.DotNetBar.ElementStyle
        Public ReadOnly Property Styles As New DevComponents.DotNetBar.ElementStyleCollection
        Public Property NodeStyle As DevComponents.DotNetBar.ElementStyle
        Public Property LicenseKey As String
        Public Event AfterNodeSelect(sender As Object, e As AdvTreeNodeEventArgs)
        Public Event SelectedIndexChanged As EventHandler

        Public Shadows ReadOnly Property Nodes As NodeCollection
            Get
                Return New NodeCollection(MyBase.Nodes)
            End Get
        End Property

        Public Shadows Property SelectedNode As Node
            Get
                Return TryCast(MyBase.SelectedNode, Node)
            End Get
            Set(value As Node)
                MyBase.SelectedNode = value
            End Set
        End Property

        ''' <summary>
        ''' Only the connector's LineColor is copied to the tree, and the property cannot be read
        ''' back, unlike AdvTree, where NodesConnector has a getter.
        ''' </summary>
        Public WriteOnly Property NodesConnector As NodeConnector
            Set(value As NodeConnector)
                If value IsNot Nothing Then LineColor = value.LineColor
            End Set
        End Property

        Protected Overrides Sub OnAfterSelect(e As TreeViewEventArgs)
            MyBase.OnAfterSelect(e)
            RaiseEvent AfterNodeSelect(Me, New AdvTreeNodeEventArgs(TryCast(e.Node, Node)))
            RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
