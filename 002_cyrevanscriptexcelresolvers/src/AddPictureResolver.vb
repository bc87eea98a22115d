' Registers a resolver that adds a picture to a shapes collection from a script and yields the new
' shape. InitializeMetadata declares one action with seven parameters: a file name, two tri-state
' flags, and four position and size numbers. The MEF export lets the host find the class as an
' IElementResolver. CanHandle admits the step only when the previous result is a shapes
' collection. Execute then parses each argument, calls AddPicture on the collection and wraps the
' returned shape.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class AddPictureResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The seven parameters are added in the order Execute reads param1 through param7, so Filename
    ''' must stay first and Height last. Reordering only one side would shift every argument.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action_shapes_addpicture As New action_shapes_addpicture(0)

        Dim paramFilename As New ElementResolverParameter("Filename", StringType.Id, False)
        action_shapes_addpicture.Add(paramFilename)

        ' LinkToFile and SaveWithDocument use the Office tri-state type rather than a boolean.
        Dim paramLinkToFile As New ElementResolverParameter("LinkToFile", office.OfficeMsoTriStateType.Id, False)
        action_shapes_addpicture.Add(paramLinkToFile)

        Dim paramSaveWithDocument As New ElementResolverParameter("SaveWithDocument", office.OfficeMsoTriStateType.Id, False)
        action_shapes_addpicture.Add(paramSaveWithDocument)

        Dim paramLeft As New ElementResolverParameter("Left", DoubleType.Id, False)
        action_shapes_addpicture.Add(paramLeft)

        Dim paramTop As New ElementResolverParameter("Top", DoubleType.Id, False)
        action_shapes_addpicture.Add(paramTop)

        Dim paramWidth As New ElementResolverParameter("Width", DoubleType.Id, False)
        action_shapes_addpicture.Add(paramWidth)

        Dim paramHeight As New ElementResolverParameter("Height", DoubleType.Id, False)
        action_shapes_addpicture.Add(paramHeight)

        Me._actions.Add(action_shapes_addpicture)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddPicture"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelShapesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelShapeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.addpicture"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "addpicture"
        End Get
    End Property

    Class action_shapes_addpicture
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Declares the action's subject as a shapes collection and its result as a shape,
            ' matching SubjectTypeIds and ResultTypeIds.
            MyBase.New("shapes", attributes, ExcelShapesType.Id, ExcelShapeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' All seven params are read with no count check, unlike the page-item resolver, which
            ' branches on Has1Params and Has2Params.
            Dim obj = accessor.prev.result.Obj
            Dim paramFilename = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim paramLinkToFile = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim paramSaveWithDocument = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim paramLeft = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim paramTop = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim paramWidth = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim paramHeight = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim result = obj.AddPicture(paramFilename, paramLinkToFile, paramSaveWithDocument, paramLeft, paramTop, paramWidth, paramHeight)
            ' Wrapping the value with ExcelShapeType.Result means the next step sees a shape
            ' result rather than the collection the call was made on.
            accessor.result = ExcelShapeType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
