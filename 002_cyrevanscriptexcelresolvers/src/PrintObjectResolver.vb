' Exports a resolver that reads or writes the PrintObject property on five Excel subject kinds: a
' chart object, a chart-object collection, a control format, an OLE object and an OLE-object
' collection. InitializeMetadata registers one action per kind. Each action's CanHandle matches
' the type id of the chain's previous result against its own subject type, and Execute then either
' assigns the supplied value or returns the current one as a boolean. The five action classes
' differ only in the name and subject type id they pass to the base constructor. SubjectTypeIds
' lists the same five ids, so the advertised subjects and the registered actions line up.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class PrintObjectResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
#Region "action: subject -> Printobject -> value"
        ' Each action is created with attributes 0 and matches exactly one subject type id, so at
        ' most one of these five accepts a given previous result. Adding a subject kind needs both
        ' an action here and an entry in SubjectTypeIds.
        _actions.Add(New action_chartobject_printobject(0))
        _actions.Add(New action_chartobjects_printobject(0))
        _actions.Add(New action_controlformat_printobject(0))
        _actions.Add(New action_oleobject_printobject(0))
        _actions.Add(New action_oleobjects_printobject(0))

#End Region

    End Sub

#Region "element resolver action"
    ''' <summary>
    ''' Handles PrintObject when the previous step resolved to a single chart object.
    ''' </summary>
    Public Class action_chartobject_printobject
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartobject", attributes, ExcelChartObjectType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' Ignores resolver, scope and context; the decision rests only on the previous result's
        ''' type id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelChartObjectType.Id) Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' accessor.isSettingValue picks the branch. Both branches mark the accessor resolved and
        ''' return accessor.result, which the caller receives as the outcome.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, Context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If (accessor.isSettingValue) Then
                ' The incoming value is read through BooleanVal and passed through
                ' ScriptUtils.UndoubleQuotes, and that string is what gets assigned to
                ' PrintObject.
                Dim ls As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim objOfPrev = accessor.prev.result.Obj
                objOfPrev.PrintObject = ls
                ' Returning the subject rather than the assigned value keeps a chained expression
                ' positioned on the chart object after the write.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim objOfPrev = accessor.prev.result.Obj
                Dim objReadOnly = objOfPrev.PrintObject
                ' BooleanType.Result wraps the raw property value so the next step sees a
                ' boolean-typed result, matching the result type id given to the constructor.
                accessor.result = BooleanType.Result(objReadOnly)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Same read/write logic as the single chart-object action, selected when the previous result
    ''' is the chart-object collection type.
    ''' </summary>
    Public Class action_chartobjects_printobject
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartobjects", attributes, ExcelChartObjectsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelChartObjectsType.Id) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, Context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If (accessor.isSettingValue) Then
                Dim ls As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim objOfPrev = accessor.prev.result.Obj
                ' The write goes to the collection object itself, and the collection, not the
                ' value, becomes the result.
                objOfPrev.PrintObject = ls
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim objOfPrev = accessor.prev.result.Obj
                Dim objReadOnly = objOfPrev.PrintObject
                accessor.result = BooleanType.Result(objReadOnly)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Applies to control-format subjects. The branch structure is identical, and the write returns
    ''' the control format as the result.
    ''' </summary>
    Public Class action_controlformat_printobject
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("controlformat", attributes, ExcelControlFormatType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelControlFormatType.Id) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, Context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If (accessor.isSettingValue) Then
                Dim ls As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim objOfPrev = accessor.prev.result.Obj
                objOfPrev.PrintObject = ls
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim objOfPrev = accessor.prev.result.Obj
                Dim objReadOnly = objOfPrev.PrintObject
                accessor.result = BooleanType.Result(objReadOnly)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Selected when the previous result is a single OLE object.
    ''' </summary>
    Public Class action_oleobject_printobject
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelOLEObjectType.Id) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, Context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If (accessor.isSettingValue) Then
                Dim ls As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim objOfPrev = accessor.prev.result.Obj
                objOfPrev.PrintObject = ls
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim objOfPrev = accessor.prev.result.Obj
                Dim objReadOnly = objOfPrev.PrintObject
                accessor.result = BooleanType.Result(objReadOnly)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Selected when the previous result is an OLE-object collection; the write branch returns the
    ''' collection itself.
    ''' </summary>
    Public Class action_oleobjects_printobject
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oleobjects", attributes, ExcelOLEObjectsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelOLEObjectsType.Id) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, Context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If (accessor.isSettingValue) Then
                Dim ls As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim objOfPrev = accessor.prev.result.Obj
                objOfPrev.PrintObject = ls
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim objOfPrev = accessor.prev.result.Obj
                Dim objReadOnly = objOfPrev.PrintObject
                accessor.result = BooleanType.Result(objReadOnly)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

#End Region

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PrintObject"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Produces one comma-separated string of the five subject ids, in the same order the
            ' actions are registered in InitializeMetadata; each id here has exactly one matching
            ' action.
            Return ExcelChartObjectType.Id & "," &
                    ExcelChartObjectsType.Id & "," &
                    ExcelControlFormatType.Id & "," &
                    ExcelOLEObjectType.Id & "," &
                    ExcelOLEObjectsType.Id

        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Every action in this resolver produces a boolean on read, so a single result id
            ' covers all five subjects.
            Return BooleanType.Id

        End Get
    End Property

    ''' <summary>
    ''' Shared so the id can be read without an instance; TypeId returns this same value for each
    ''' instance.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.printobject"
        End Get
    End Property
    Public ReadOnly Overrides Property TypeId() As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "printobject"
        End Get
    End Property
End Class
