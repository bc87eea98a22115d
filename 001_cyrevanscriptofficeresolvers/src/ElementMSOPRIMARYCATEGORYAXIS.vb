' Exposes nine script constants for the primary category axis, one resolver class per constant,
' each exported through MEF as an IElementResolver. Every class follows the same path:
' InitializeMetadata registers a single server action, that action's CanHandle accepts only
' parameterless access, and Execute stores a fixed IntegerType result on the accessor, marks it
' resolved and returns it. Nothing is shared between the classes, and nothing changes besides the
' accessor passed in. The values fall into groups: 348, 349 and 351; 372 to 375; and 301, 302 and
' 305.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common


''' <summary>
''' The resolver for the billions constant. The MEF container creates it through the public
''' parameterless constructor and exposes it under the IElementResolver contract.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoElementPrimaryCategoryAxisBillionsResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Adds to the inherited _actions list. This resolver defines no other action, so a call with
    ''' arguments has nothing here to match it.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action_noparam As New action_noparam(ResolverActionAttributes.Server)
        _actions.Add(action_noparam)

    End Sub

    ''' <summary>
    ''' Name is mixed case, while Id below is all lower case. Code that compares the two must not
    ''' assume they are equal.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoElementPrimaryCategoryAxisBillions"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so other code can name this resolver's type without creating an instance. TypeId
    ''' returns the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msochartelementtype.msoelementprimarycategoryaxisbillions"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Example: msoElementPrimaryCategoryAxisBillions with no arguments returns True; with one
        ''' argument it returns False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Writes accessor.result, then accessor.resolved, then returns accessor.result. Because
        ''' the return reads back from the accessor, whatever is stored there is exactly what the
        ''' caller gets.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim result As Result
            ' Billions resolves to 374, between millions (373) and log scale (375).
            result = IntegerType.Result(374)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class

''' <summary>
''' The log-scale constant resolver, identical in shape to the billions resolver apart from name, id
''' and value.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoElementPrimaryCategoryAxisLogScaleResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()

        Dim action_noparam As New action_noparam(ResolverActionAttributes.Server)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoElementPrimaryCategoryAxisLogScale"
        End Get
    End Property

    ''' <summary>
    ''' Declares IntegerType as the result, matching the type that Execute actually builds through
    ''' IntegerType.Result.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msochartelementtype.msoelementprimarycategoryaxislogscale"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' "noparam" matches the action name used throughout this document. The subject id and
            ' result id follow, in that order, matching SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Has0Params is the only test, so the subject, scope and context play no part in accepting
        ''' the call.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' The resolver, scope and context parameters are unused, so the output depends only on
        ''' this class.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim result As Result
            ' Log scale resolves to 375, the highest value in this file.
            result = IntegerType.Result(375)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class

''' <summary>
''' The millions constant resolver. It differs from its neighbours only in name, id and the integer
''' it returns.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoElementPrimaryCategoryAxisMillionsResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Registers one server action. Changing the attribute here changes it for the only path this
    ''' resolver has.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action_noparam As New action_noparam(ResolverActionAttributes.Server)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoElementPrimaryCategoryAxisMillions"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msochartelementtype.msoelementprimarycategoryaxismillions"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' The "constant" image key is the same for every resolver here.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Accepts the call only with zero parameters. Otherwise it returns False, and this action
        ''' is not used for that access.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim result As Result
            ' Millions resolves to 373. Thousands, millions and billions run 372, 373 and 374.
            result = IntegerType.Result(373)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class

''' <summary>
''' The none constant for the primary category axis. It is built like the others, with its own name,
''' id and value.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoElementPrimaryCategoryAxisNoneResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()

        Dim action_noparam As New action_noparam(ResolverActionAttributes.Server)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoElementPrimaryCategoryAxisNone"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject type is the chart element type, the same for all nine resolvers in this file.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msochartelementtype.msoelementprimarycategoryaxisnone"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' With no arguments this returns True; any argument count above zero returns False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim result As Result
            ' None resolves to 348, the lowest of the none, show and reverse group.
            result = IntegerType.Result(348)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class

''' <summary>
''' The reverse constant resolver, following the same single-action layout.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoElementPrimaryCategoryAxisReverseResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()

        Dim action_noparam As New action_noparam(ResolverActionAttributes.Server)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoElementPrimaryCategoryAxisReverse"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' The id ends in the lower-cased constant name. Each id in this file is distinct, so no two
    ''' resolvers report the same TypeId.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msochartelementtype.msoelementprimarycategoryaxisreverse"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Only parameterless access is handled. msoElementPrimaryCategoryAxisReverse(1) fails
        ''' here.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim result As Result
            ' Reverse resolves to 351. There is no 350 constant between it and show's 349 in this
            ' file.
            result = IntegerType.Result(351)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class

''' <summary>
''' The show constant resolver. It is the counterpart of the none resolver above.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoElementPrimaryCategoryAxisShowResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Adds the sole action, flagged for the server, to the inherited list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action_noparam As New action_noparam(ResolverActionAttributes.Server)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoElementPrimaryCategoryAxisShow"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msochartelementtype.msoelementprimarycategoryaxisshow"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Rejects any accessor carrying parameters, exactly like the none resolver's action.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim result As Result
            ' Show resolves to 349, one above none's 348.
            result = IntegerType.Result(349)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class

''' <summary>
''' The thousands constant resolver, the first of the four consecutive values from 372 to 375.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoElementPrimaryCategoryAxisThousandsResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()

        Dim action_noparam As New action_noparam(ResolverActionAttributes.Server)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoElementPrimaryCategoryAxisThousands"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msochartelementtype.msoelementprimarycategoryaxisthousands"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, keeping TypeId and Id the same string for this class.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' True only for zero parameters. This is the same acceptance rule as every other action
        ''' here.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim result As Result
            ' Thousands resolves to 372, one below millions.
            result = IntegerType.Result(372)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class

''' <summary>
''' The constant for a title placed adjacent to the axis. It is the first of the three title
''' resolvers in this file.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoElementPrimaryCategoryAxisTitleAdjacentToAxisResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()

        Dim action_noparam As New action_noparam(ResolverActionAttributes.Server)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoElementPrimaryCategoryAxisTitleAdjacentToAxis"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' The longest id in this file. It still follows the office.msochartelementtype prefix with the
    ''' lower-cased name.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msochartelementtype.msoelementprimarycategoryaxistitleadjacenttoaxis"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Handles only the parameterless form, so a title constant cannot take an argument through
        ''' this action.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim result As Result
            ' Adjacent-to-axis title resolves to 301, the lowest of the title group.
            result = IntegerType.Result(301)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class

''' <summary>
''' The below-axis title constant resolver, structured like the adjacent-to-axis one.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoElementPrimaryCategoryAxisTitleBelowAxisResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()

        Dim action_noparam As New action_noparam(ResolverActionAttributes.Server)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoElementPrimaryCategoryAxisTitleBelowAxis"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msochartelementtype.msoelementprimarycategoryaxistitlebelowaxis"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Zero parameters are required; any argument makes this return False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim result As Result
            ' Below-axis title resolves to 302, one above adjacent-to-axis.
            result = IntegerType.Result(302)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class

''' <summary>
''' The horizontal title constant resolver, the last class in this file.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoElementPrimaryCategoryAxisTitleHorizontalResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()

        Dim action_noparam As New action_noparam(ResolverActionAttributes.Server)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoElementPrimaryCategoryAxisTitleHorizontal"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msochartelementtype.msoelementprimarycategoryaxistitlehorizontal"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Accepts only parameterless access, consistent with the other eight actions in this file.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Sets the result and the resolved flag on the accessor, in that order, before returning
        ''' the stored result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim result As Result
            ' Horizontal title resolves to 305. There is no 303 or 304 constant in this file.
            result = IntegerType.Result(305)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class
