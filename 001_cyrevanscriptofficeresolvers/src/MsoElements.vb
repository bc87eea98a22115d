' Defines fifteen exported element resolvers, each of which maps one chart element type name to a
' fixed integer and otherwise has the same shape as the others. Each resolver reports its name,
' its subject and result type ids, a lowercase dotted key and the image key "constant". In
' InitializeMetadata it registers a single nested action_noparam built from RoleAction. That
' action's CanHandle accepts an accessor only when Has0Params is true. Its Execute wraps the
' resolver's constant in an IntegerType result, stores it on the accessor, sets resolved and
' returns it. The classes share no state, and the Export attribute lets MEF composition collect
' each one as an IElementResolver.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

#Region "msoElementSecondaryCategoryAxisBillionsAction (TypeIds = 'office.msochartelementtype.msoelementsecondarycategoryaxisbillions')"
'''<summary>
''' Resolves element: msoElementSecondaryCategoryAxisBillions (TypeIds = 'office.msochartelementtype.msoelementsecondarycategoryaxisbillions')
'''</summary>
<Export(GetType(IElementResolver))> _
Public Class msoElementSecondaryCategoryAxisBillionsResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Builds this resolver's only action and adds it to the inherited _actions collection. The
    ''' unqualified action_noparam binds to the class nested inside this resolver, not to the
    ''' same-named classes nested in the other resolvers of this file.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' RoleAction is passed through unchanged as the action's ResolverActionAttributes. This is
        ' the only place the action receives its attributes.
        Dim action_noparam_ As action_noparam = New action_noparam(RoleAction)
        _actions.Add(action_noparam_)

    End Sub
    ''' <summary>
    ''' Name returns the mixed-case spelling, while Id below holds a separate all-lowercase dotted
    ''' key. The two strings are independent, so renaming the element means editing both.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoElementSecondaryCategoryAxisBillions"
        End Get
    End Property
    ''' <summary>
    ''' Must agree with the result type passed to MyBase.New in action_noparam and with the
    ''' IntegerType.Result built in Execute. Changing only one of the three leaves the declared type
    ''' and the produced value out of step.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    ''' <summary>
    ''' This is the same subject type id that action_noparam passes as its subject argument to
    ''' MyBase.New.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' Because this is Shared, the key can be read from the class without creating an instance.
    ''' TypeId forwards to it, so the static and per-instance values cannot differ.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msochartelementtype.msoelementsecondarycategoryaxisbillions"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Every resolver in this file returns "constant" here, which fits its single action yielding a
    ''' fixed value.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    #Region "action_noparam"
    '''<summary>
    '''Resolves element: msoElementSecondaryCategoryAxisBillions.noparam (TypeIds = 'office.msochartelementtype.msoelementsecondarycategoryaxisbillions')
    '''</summary>
    Public Class action_noparam
        Inherits ElementResolverAction    
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The first argument "noparam" is the action's name. It is followed by the subject id
            ' and then the result id, the same pair the outer resolver reports.
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Only accessor.Has0Params decides the answer; resolver, scope and context are not read.
        ''' An accessor for which Has0Params is false gets False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
             If (accessor.Has0Params) Then Return True
    
    
            Return False
       
        End Function

        'Implementation
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Execute does not test Has0Params again, so it yields 378 for any accessor it
            ' receives. For example, a zero-parameter use of
            ' msoElementSecondaryCategoryAxisBillions passes CanHandle and then reaches this line,
            ' which wraps 378 in an IntegerType result.
            Dim result As Result = IntegerType.Result(378)
            ' The result is stored before resolved is set, so by the time resolved reads True the
            ' accessor already carries the value.
            accessor.result = result
            accessor.resolved = True
            ' Returns the value by reading accessor.result back rather than returning the local
            ' variable, so the caller gets what the accessor now holds.
            Return accessor.result
        End Function ' Execute

    End Class

    #End Region

End Class

#End Region

#Region "msoElementSecondaryCategoryAxisLogScaleAction (TypeIds = 'office.msochartelementtype.msoelementsecondarycategoryaxislogscale')"
'''<summary>
''' Resolves element: msoElementSecondaryCategoryAxisLogScale (TypeIds = 'office.msochartelementtype.msoelementsecondarycategoryaxislogscale')
'''</summary>
<Export(GetType(IElementResolver))> _
Public Class msoElementSecondaryCategoryAxisLogScaleResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Registers exactly one action, so this resolver answers only the forms that action_noparam
    ''' accepts. Supporting a use with arguments would mean adding another action to _actions here.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam_ As action_noparam = New action_noparam(RoleAction)
        _actions.Add(action_noparam_)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoElementSecondaryCategoryAxisLogScale"
        End Get
    End Property
    ''' <summary>
    ''' Declares integer output, which matches the IntegerType result holding 379 that Execute
    ''' produces.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' The key is the prefix "office.msochartelementtype." followed by Name in lowercase. For
    ''' example, "msoElementSecondaryCategoryAxisLogScale" becomes
    ''' "msoelementsecondarycategoryaxislogscale".
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msochartelementtype.msoelementsecondarycategoryaxislogscale"
        End Get
    End Property
    ''' <summary>
    ''' Overrides the inherited key by returning the Shared Id, so code holding only an
    ''' IElementResolver sees the same string.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    #Region "action_noparam"
    '''<summary>
    '''Resolves element: msoElementSecondaryCategoryAxisLogScale.noparam (TypeIds = 'office.msochartelementtype.msoelementsecondarycategoryaxislogscale')
    '''</summary>
    Public Class action_noparam
        Inherits ElementResolverAction    
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids here repeat the outer resolver's SubjectTypeIds and
            ' ResultTypeIds; a change to one pair needs the matching change to the other.
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Returns True only on the Has0Params branch and False otherwise. There is no third
        ''' outcome and no exception path in this method.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
             If (accessor.Has0Params) Then Return True
    
    
            Return False
       
        End Function

        'Implementation
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Produces 379, one more than the Billions resolver and two more than the Millions
            ' resolver below. No two resolvers in this file return the same integer.
            Dim result As Result = IntegerType.Result(379)
            accessor.result = result
            ' Sets the flag after the value so that a reader seeing resolved never finds
            ' accessor.result unset by this action.
            accessor.resolved = True
            Return accessor.result
        End Function ' Execute

    End Class

    #End Region

End Class

#End Region

#Region "msoElementSecondaryCategoryAxisMillionsAction (TypeIds = 'office.msochartelementtype.msoelementsecondarycategoryaxismillions')"
'''<summary>
''' Resolves element: msoElementSecondaryCategoryAxisMillions (TypeIds = 'office.msochartelementtype.msoelementsecondarycategoryaxismillions')
'''</summary>
<Export(GetType(IElementResolver))> _
Public Class msoElementSecondaryCategoryAxisMillionsResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Follows the same single-action pattern, pairing RoleAction with this resolver's own nested
    ''' action_noparam.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam_ As action_noparam = New action_noparam(RoleAction)
        _actions.Add(action_noparam_)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoElementSecondaryCategoryAxisMillions"
        End Get
    End Property
    ''' <summary>
    ''' IntegerType.Id must stay in line with the IntegerType.Id passed to the action and with the
    ''' IntegerType.Result call in Execute.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' The lowercase form of Name under the "office.msochartelementtype." prefix gives
    ''' "office.msochartelementtype.msoelementsecondarycategoryaxismillions".
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msochartelementtype.msoelementsecondarycategoryaxismillions"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' The image key does not vary between resolvers; only Name, Id and the constant in Execute
    ''' distinguish this class from its siblings.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    #Region "action_noparam"
    '''<summary>
    '''Resolves element: msoElementSecondaryCategoryAxisMillions.noparam (TypeIds = 'office.msochartelementtype.msoelementsecondarycategoryaxismillions')
    '''</summary>
    Public Class action_noparam
        Inherits ElementResolverAction    
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' With a zero-parameter accessor this returns True and Execute can then produce 377. With
        ''' any other accessor it returns False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
             If (accessor.Has0Params) Then Return True
    
    
            Return False
       
        End Function

        'Implementation
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The constant 377 is the only value this resolver ever yields, and it is the smallest
            ' in the 377–379 run shared with the Billions and LogScale resolvers.
            Dim result As Result = IntegerType.Result(377)
            accessor.result = result
            accessor.resolved = True
            ' Hands back the stored result so the return value and accessor.result agree.
            Return accessor.result
        End Function ' Execute

    End Class

    #End Region

End Class

#End Region

#Region "msoElementSecondaryCategoryAxisNoneAction (TypeIds = 'office.msochartelementtype.msoelementsecondarycategoryaxisnone')"
'''<summary>
''' Resolves element: msoElementSecondaryCategoryAxisNone (TypeIds = 'office.msochartelementtype.msoelementsecondarycategoryaxisnone')
'''</summary>
<Export(GetType(IElementResolver))> _
Public Class msoElementSecondaryCategoryAxisNoneResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Adds one action created from RoleAction, the same construction that every resolver in this
    ''' file uses.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam_ As action_noparam = New action_noparam(RoleAction)
        _actions.Add(action_noparam_)

    End Sub
    ''' <summary>
    ''' This is the human-readable element name; lookups keyed on the lowercase Id below do not use
    ''' this casing.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoElementSecondaryCategoryAxisNone"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    ''' <summary>
    ''' The subject is the chart element type, so this resolver's action is registered against that
    ''' subject id and no other.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' Again the lowercase Name after the dotted prefix, ending in
    ''' "msoelementsecondarycategoryaxisnone".
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msochartelementtype.msoelementsecondarycategoryaxisnone"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    #Region "action_noparam"
    '''<summary>
    '''Resolves element: msoElementSecondaryCategoryAxisNone.noparam (TypeIds = 'office.msochartelementtype.msoelementsecondarycategoryaxisnone')
    '''</summary>
    Public Class action_noparam
        Inherits ElementResolverAction    
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Ignores every argument except accessor, so scope and context cannot change the outcome.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
             If (accessor.Has0Params) Then Return True
    
    
            Return False
       
        End Function

        'Implementation
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 358 for every call. Among the six secondary category axis resolvers here,
            ' this is the lowest constant.
            Dim result As Result = IntegerType.Result(358)
            accessor.result = result
            ' Marks the access as resolved only after the result has been assigned, keeping the
            ' two accessor fields consistent.
            accessor.resolved = True
            Return accessor.result
        End Function ' Execute

    End Class

    #End Region

End Class

#End Region

#Region "msoElementSecondaryCategoryAxisReverseAction (TypeIds = 'office.msochartelementtype.msoelementsecondarycategoryaxisreverse')"
'''<summary>
''' Resolves element: msoElementSecondaryCategoryAxisReverse (TypeIds = 'office.msochartelementtype.msoelementsecondarycategoryaxisreverse')
'''</summary>
<Export(GetType(IElementResolver))> _
Public Class msoElementSecondaryCategoryAxisReverseResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Registers the single action that gives this resolver its behaviour; without this Add,
    ''' _actions receives nothing from this class.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam_ As action_noparam = New action_noparam(RoleAction)
        _actions.Add(action_noparam_)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoElementSecondaryCategoryAxisReverse"
        End Get
    End Property
    ''' <summary>
    ''' Result type and the IntegerType.Result in Execute must change together if the constant's
    ''' type ever changes.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' Built the same way as the sibling keys: the prefix plus the lowercased Name
    ''' "msoelementsecondarycategoryaxisreverse".
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msochartelementtype.msoelementsecondarycategoryaxisreverse"
        End Get
    End Property
    ''' <summary>
    ''' TypeId and Id return the same string; only TypeId is an override of the base member.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    #Region "action_noparam"
    '''<summary>
    '''Resolves element: msoElementSecondaryCategoryAxisReverse.noparam (TypeIds = 'office.msochartelementtype.msoelementsecondarycategoryaxisreverse')
    '''</summary>
    Public Class action_noparam
        Inherits ElementResolverAction    
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Has0Params is the sole gate here. The other resolvers in this file apply the same test,
        ''' so their actions accept the same accessors.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
             If (accessor.Has0Params) Then Return True
    
    
            Return False
       
        End Function

        'Implementation
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Constant 361 sits between the Show value 359 and the Millions value 377, and matches
            ' no other resolver in this file.
            Dim result As Result = IntegerType.Result(361)
            accessor.result = result
            accessor.resolved = True
            ' Returns the result through the accessor, the object that also records resolved.
            Return accessor.result
        End Function ' Execute

    End Class

    #End Region

End Class

#End Region

#Region "msoElementSecondaryCategoryAxisShowAction (TypeIds = 'office.msochartelementtype.msoelementsecondarycategoryaxisshow')"
'''<summary>
''' Resolves element: msoElementSecondaryCategoryAxisShow (TypeIds = 'office.msochartelementtype.msoelementsecondarycategoryaxisshow')
'''</summary>
<Export(GetType(IElementResolver))> _
Public Class msoElementSecondaryCategoryAxisShowResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Builds and registers the nested action from RoleAction; the outer class does no other setup
    ''' in this method.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam_ As action_noparam = New action_noparam(RoleAction)
        _actions.Add(action_noparam_)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoElementSecondaryCategoryAxisShow"
        End Get
    End Property
    ''' <summary>
    ''' Integer result type, consistent with the 359 wrapped in Execute.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' Lowercased Name behind the common prefix, giving the key ending
    ''' "msoelementsecondarycategoryaxisshow".
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msochartelementtype.msoelementsecondarycategoryaxisshow"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    #Region "action_noparam"
    '''<summary>
    '''Resolves element: msoElementSecondaryCategoryAxisShow.noparam (TypeIds = 'office.msochartelementtype.msoelementsecondarycategoryaxisshow')
    '''</summary>
    Public Class action_noparam
        Inherits ElementResolverAction    
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The "noparam" name, subject id and result id passed here mirror those of every other
            ' action in this file.
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' True exactly when Has0Params holds; otherwise this falls through to the final False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
             If (accessor.Has0Params) Then Return True
    
    
            Return False
       
        End Function

        'Implementation
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Always 359. Together with None at 358 and Reverse at 361, it belongs to the 358–361
            ' range used by this group of resolvers.
            Dim result As Result = IntegerType.Result(359)
            accessor.result = result
            ' The flag is written last, after accessor.result has its value.
            accessor.resolved = True
            Return accessor.result
        End Function ' Execute

    End Class

    #End Region

End Class

#End Region

#Region "msoElementPrimaryValueGridLinesNoneAction (TypeIds = 'office.msochartelementtype.msoelementprimaryvaluegridlinesnone')"
'''<summary>
''' Resolves element: msoElementPrimaryValueGridLinesNone (TypeIds = 'office.msochartelementtype.msoelementprimaryvaluegridlinesnone')
'''</summary>
<Export(GetType(IElementResolver))> _
Public Class msoElementPrimaryValueGridLinesNoneResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' The first of four gridline resolvers; like the others it registers one action built from
    ''' RoleAction.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam_ As action_noparam = New action_noparam(RoleAction)
        _actions.Add(action_noparam_)

    End Sub
    ''' <summary>
    ''' Display name only; the key used for TypeId comes from the separate Id string.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoElementPrimaryValueGridLinesNone"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    ''' <summary>
    ''' Subject id shared by all fifteen resolvers here, so each one applies to the same chart
    ''' element type subject.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' The prefix plus lowercased Name "msoelementprimaryvaluegridlinesnone".
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msochartelementtype.msoelementprimaryvaluegridlinesnone"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    #Region "action_noparam"
    '''<summary>
    '''Resolves element: msoElementPrimaryValueGridLinesNone.noparam (TypeIds = 'office.msochartelementtype.msoelementprimaryvaluegridlinesnone')
    '''</summary>
    Public Class action_noparam
        Inherits ElementResolverAction    
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Decides on Has0Params alone; a True answer leads to Execute returning 328.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
             If (accessor.Has0Params) Then Return True
    
    
            Return False
       
        End Function

        'Implementation
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Produces 328, the lowest of the four gridline constants (328, 329, 330 and 331).
            Dim result As Result = IntegerType.Result(328)
            accessor.result = result
            accessor.resolved = True
            ' Returns the same value that was just stored in accessor.result.
            Return accessor.result
        End Function ' Execute

    End Class

    #End Region

End Class

#End Region

#Region "msoElementPrimaryValueGridLinesMinorAction (TypeIds = 'office.msochartelementtype.msoelementprimaryvaluegridlinesminor')"
'''<summary>
''' Resolves element: msoElementPrimaryValueGridLinesMinor (TypeIds = 'office.msochartelementtype.msoelementprimaryvaluegridlinesminor')
'''</summary>
<Export(GetType(IElementResolver))> _
Public Class msoElementPrimaryValueGridLinesMinorResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Registers one action, and its name "noparam" is fixed by the constructor below.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam_ As action_noparam = New action_noparam(RoleAction)
        _actions.Add(action_noparam_)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoElementPrimaryValueGridLinesMinor"
        End Get
    End Property
    ''' <summary>
    ''' Must match the IntegerType.Id given to MyBase.New below and the IntegerType.Result in
    ''' Execute.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' Key follows the shared rule: "office.msochartelementtype." followed by
    ''' "msoelementprimaryvaluegridlinesminor".
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msochartelementtype.msoelementprimaryvaluegridlinesminor"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    #Region "action_noparam"
    '''<summary>
    '''Resolves element: msoElementPrimaryValueGridLinesMinor.noparam (TypeIds = 'office.msochartelementtype.msoelementprimaryvaluegridlinesminor')
    '''</summary>
    Public Class action_noparam
        Inherits ElementResolverAction    
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Same zero-parameter test as its siblings; resolver, scope and context play no part.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
             If (accessor.Has0Params) Then Return True
    
    
            Return False
       
        End Function

        'Implementation
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Always yields 329, one above the gridlines None value 328.
            Dim result As Result = IntegerType.Result(329)
            accessor.result = result
            ' Setting resolved after the assignment means the accessor is never flagged as
            ' resolved without a result from this action.
            accessor.resolved = True
            Return accessor.result
        End Function ' Execute

    End Class

    #End Region

End Class

#End Region

#Region "msoElementPrimaryValueGridLinesMinorMajorAction (TypeIds = 'office.msochartelementtype.msoelementprimaryvaluegridlinesminormajor')"
'''<summary>
''' Resolves element: msoElementPrimaryValueGridLinesMinorMajor (TypeIds = 'office.msochartelementtype.msoelementprimaryvaluegridlinesminormajor')
'''</summary>
<Export(GetType(IElementResolver))> _
Public Class msoElementPrimaryValueGridLinesMinorMajorResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' One action only, registered from RoleAction, as in every other resolver here.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam_ As action_noparam = New action_noparam(RoleAction)
        _actions.Add(action_noparam_)

    End Sub
    ''' <summary>
    ''' The Name and Id strings both change together if this element is renamed; they are not
    ''' derived from each other at run time.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoElementPrimaryValueGridLinesMinorMajor"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' Lowercased Name "msoelementprimaryvaluegridlinesminormajor" behind the common prefix.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msochartelementtype.msoelementprimaryvaluegridlinesminormajor"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    #Region "action_noparam"
    '''<summary>
    '''Resolves element: msoElementPrimaryValueGridLinesMinorMajor.noparam (TypeIds = 'office.msochartelementtype.msoelementprimaryvaluegridlinesminormajor')
    '''</summary>
    Public Class action_noparam
        Inherits ElementResolverAction    
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' A zero-parameter accessor yields True; every other accessor yields False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
             If (accessor.Has0Params) Then Return True
    
    
            Return False
       
        End Function

        'Implementation
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Produces 331, the highest of the gridline constants even though this resolver sits
            ' before the Major one, which yields 330.
            Dim result As Result = IntegerType.Result(331)
            accessor.result = result
            accessor.resolved = True
            ' Returns the stored result so callers and the accessor see the same value.
            Return accessor.result
        End Function ' Execute

    End Class

    #End Region

End Class

#End Region

#Region "msoElementPrimaryValueGridLinesMajorAction (TypeIds = 'office.msochartelementtype.msoelementprimaryvaluegridlinesmajor')"
'''<summary>
''' Resolves element: msoElementPrimaryValueGridLinesMajor (TypeIds = 'office.msochartelementtype.msoelementprimaryvaluegridlinesmajor')
'''</summary>
<Export(GetType(IElementResolver))> _
Public Class msoElementPrimaryValueGridLinesMajorResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Registers the nested action; the outer resolver holds no other fields or state.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam_ As action_noparam = New action_noparam(RoleAction)
        _actions.Add(action_noparam_)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoElementPrimaryValueGridLinesMajor"
        End Get
    End Property
    ''' <summary>
    ''' Declares integer output, matching the IntegerType.Result(330) in Execute.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' Prefix plus lowercased Name, ending in "msoelementprimaryvaluegridlinesmajor".
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msochartelementtype.msoelementprimaryvaluegridlinesmajor"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    #Region "action_noparam"
    '''<summary>
    '''Resolves element: msoElementPrimaryValueGridLinesMajor.noparam (TypeIds = 'office.msochartelementtype.msoelementprimaryvaluegridlinesmajor')
    '''</summary>
    Public Class action_noparam
        Inherits ElementResolverAction    
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Only Has0Params is consulted, so any accessor carrying parameters is turned down.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
             If (accessor.Has0Params) Then Return True
    
    
            Return False
       
        End Function

        'Implementation
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The constant 330 lies between Minor at 329 and MinorMajor at 331.
            Dim result As Result = IntegerType.Result(330)
            accessor.result = result
            ' The resolved flag follows the result assignment, in the same order as every Execute
            ' in this file.
            accessor.resolved = True
            Return accessor.result
        End Function ' Execute

    End Class

    #End Region

End Class

#End Region

#Region "msoElementPrimaryValueAxisTitleNoneAction (TypeIds = 'office.msochartelementtype.msoelementprimaryvalueaxistitlenone')"
'''<summary>
''' Resolves element: msoElementPrimaryValueAxisTitleNone (TypeIds = 'office.msochartelementtype.msoelementprimaryvalueaxistitlenone')
'''</summary>
<Export(GetType(IElementResolver))> _
Public Class msoElementPrimaryValueAxisTitleNoneResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' The first of five axis title resolvers, each registering one action from RoleAction.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam_ As action_noparam = New action_noparam(RoleAction)
        _actions.Add(action_noparam_)

    End Sub
    ''' <summary>
    ''' Mixed-case element name; the lowercase Id below is the key form.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoElementPrimaryValueAxisTitleNone"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    ''' <summary>
    ''' Uses the same chart element type subject as the action's constructor argument.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' Lowercased Name "msoelementprimaryvalueaxistitlenone" after the shared prefix.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msochartelementtype.msoelementprimaryvalueaxistitlenone"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    #Region "action_noparam"
    '''<summary>
    '''Resolves element: msoElementPrimaryValueAxisTitleNone.noparam (TypeIds = 'office.msochartelementtype.msoelementprimaryvalueaxistitlenone')
    '''</summary>
    Public Class action_noparam
        Inherits ElementResolverAction    
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Returns True for zero-parameter accessors and False for all others; nothing else is
        ''' inspected.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
             If (accessor.Has0Params) Then Return True
    
    
            Return False
       
        End Function

        'Implementation
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Always 306. The five axis title resolvers use 306, 308, 309, 310 and 311, and 307
            ' does not appear anywhere in this file.
            Dim result As Result = IntegerType.Result(306)
            accessor.result = result
            accessor.resolved = True
            ' Gives back the value held in accessor.result after the assignment above.
            Return accessor.result
        End Function ' Execute

    End Class

    #End Region

End Class

#End Region

#Region "msoElementPrimaryValueAxisTitleBelowAxisAction (TypeIds = 'office.msochartelementtype.msoelementprimaryvalueaxistitlebelowaxis')"
'''<summary>
''' Resolves element: msoElementPrimaryValueAxisTitleBelowAxis (TypeIds = 'office.msochartelementtype.msoelementprimaryvalueaxistitlebelowaxis')
'''</summary>
<Export(GetType(IElementResolver))> _
Public Class msoElementPrimaryValueAxisTitleBelowAxisResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Registers one action; without it this resolver would add nothing to _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam_ As action_noparam = New action_noparam(RoleAction)
        _actions.Add(action_noparam_)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoElementPrimaryValueAxisTitleBelowAxis"
        End Get
    End Property
    ''' <summary>
    ''' Integer result type, consistent with the 308 returned by Execute.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' Built from the lowercased Name "msoelementprimaryvalueaxistitlebelowaxis" under the common
    ''' prefix.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msochartelementtype.msoelementprimaryvalueaxistitlebelowaxis"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    #Region "action_noparam"
    '''<summary>
    '''Resolves element: msoElementPrimaryValueAxisTitleBelowAxis.noparam (TypeIds = 'office.msochartelementtype.msoelementprimaryvalueaxistitlebelowaxis')
    '''</summary>
    Public Class action_noparam
        Inherits ElementResolverAction    
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Uses the Has0Params test shared by every action in this file.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
             If (accessor.Has0Params) Then Return True
    
    
            Return False
       
        End Function

        'Implementation
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 308 on every call, whatever the scope or context.
            Dim result As Result = IntegerType.Result(308)
            accessor.result = result
            ' Marks the accessor resolved only once its result is in place.
            accessor.resolved = True
            Return accessor.result
        End Function ' Execute

    End Class

    #End Region

End Class

#End Region

#Region "msoElementPrimaryValueAxisTitleRotatedAction (TypeIds = 'office.msochartelementtype.msoelementprimaryvalueaxistitlerotated')"
'''<summary>
''' Resolves element: msoElementPrimaryValueAxisTitleRotated (TypeIds = 'office.msochartelementtype.msoelementprimaryvalueaxistitlerotated')
'''</summary>
<Export(GetType(IElementResolver))> _
Public Class msoElementPrimaryValueAxisTitleRotatedResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Same registration step: one action_noparam created from RoleAction and added to _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam_ As action_noparam = New action_noparam(RoleAction)
        _actions.Add(action_noparam_)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoElementPrimaryValueAxisTitleRotated"
        End Get
    End Property
    ''' <summary>
    ''' If the constant ever became a non-integer, this id, the action's result id and the
    ''' IntegerType.Result call would all need to change.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' Key is the prefix plus "msoelementprimaryvalueaxistitlerotated".
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msochartelementtype.msoelementprimaryvalueaxistitlerotated"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    #Region "action_noparam"
    '''<summary>
    '''Resolves element: msoElementPrimaryValueAxisTitleRotated.noparam (TypeIds = 'office.msochartelementtype.msoelementprimaryvalueaxistitlerotated')
    '''</summary>
    Public Class action_noparam
        Inherits ElementResolverAction    
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' Accepts only when Has0Params is true; the resolver argument is not used even though it
        ''' is passed in.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
             If (accessor.Has0Params) Then Return True
    
    
            Return False
       
        End Function

        'Implementation
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Produces 309, one above the BelowAxis value of 308.
            Dim result As Result = IntegerType.Result(309)
            accessor.result = result
            accessor.resolved = True
            ' Returns accessor.result, the value that was set two lines earlier.
            Return accessor.result
        End Function ' Execute

    End Class

    #End Region

End Class

#End Region

#Region "msoElementPrimaryValueAxisTitleVerticalAction (TypeIds = 'office.msochartelementtype.msoelementprimaryvalueaxistitlevertical')"
'''<summary>
''' Resolves element: msoElementPrimaryValueAxisTitleVertical (TypeIds = 'office.msochartelementtype.msoelementprimaryvalueaxistitlevertical')
'''</summary>
<Export(GetType(IElementResolver))> _
Public Class msoElementPrimaryValueAxisTitleVerticalResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Registers the single action for this element, paired with RoleAction.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam_ As action_noparam = New action_noparam(RoleAction)
        _actions.Add(action_noparam_)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoElementPrimaryValueAxisTitleVertical"
        End Get
    End Property
    ''' <summary>
    ''' The declared result type agrees with the IntegerType result holding 310.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' Prefix plus the lowercased Name "msoelementprimaryvalueaxistitlevertical".
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msochartelementtype.msoelementprimaryvalueaxistitlevertical"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    #Region "action_noparam"
    '''<summary>
    '''Resolves element: msoElementPrimaryValueAxisTitleVertical.noparam (TypeIds = 'office.msochartelementtype.msoelementprimaryvalueaxistitlevertical')
    '''</summary>
    Public Class action_noparam
        Inherits ElementResolverAction    
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' A zero-parameter accessor passes; any other is refused with False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
             If (accessor.Has0Params) Then Return True
    
    
            Return False
       
        End Function

        'Implementation
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Always yields 310, between Rotated at 309 and Horizontal at 311.
            Dim result As Result = IntegerType.Result(310)
            accessor.result = result
            ' Resolved is set after the value, so accessor.result is populated whenever the flag
            ' is True.
            accessor.resolved = True
            Return accessor.result
        End Function ' Execute

    End Class

    #End Region

End Class

#End Region

#Region "msoElementPrimaryValueAxisTitleHorizontalAction (TypeIds = 'office.msochartelementtype.msoelementprimaryvalueaxistitlehorizontal')"
'''<summary>
''' Resolves element: msoElementPrimaryValueAxisTitleHorizontal (TypeIds = 'office.msochartelementtype.msoelementprimaryvalueaxistitlehorizontal')
'''</summary>
<Export(GetType(IElementResolver))> _
Public Class msoElementPrimaryValueAxisTitleHorizontalResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' The last resolver in this file, set up like the others with one action built from
    ''' RoleAction.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam_ As action_noparam = New action_noparam(RoleAction)
        _actions.Add(action_noparam_)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoElementPrimaryValueAxisTitleHorizontal"
        End Get
    End Property
    ''' <summary>
    ''' Integer output, matching the IntegerType.Result(311) produced in Execute.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' Key is "office.msochartelementtype." followed by
    ''' "msoelementprimaryvalueaxistitlehorizontal".
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msochartelementtype.msoelementprimaryvalueaxistitlehorizontal"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Returns the same "constant" image key as every other resolver here.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    #Region "action_noparam"
    '''<summary>
    '''Resolves element: msoElementPrimaryValueAxisTitleHorizontal.noparam (TypeIds = 'office.msochartelementtype.msoelementprimaryvalueaxistitlehorizontal')
    '''</summary>
    Public Class action_noparam
        Inherits ElementResolverAction    
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, IntegerType.Id)

        End Sub
        ''' <summary>
        ''' The Has0Params check is the only condition, so scope and context never affect
        ''' acceptance.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
             If (accessor.Has0Params) Then Return True
    
    
            Return False
       
        End Function

        'Implementation
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Produces 311, the highest of the axis title constants in this file.
            Dim result As Result = IntegerType.Result(311)
            accessor.result = result
            accessor.resolved = True
            ' Returns the value just written to accessor.result, ending the resolution for this
            ' element.
            Return accessor.result
        End Function ' Execute

    End Class

    #End Region

End Class

#End Region
