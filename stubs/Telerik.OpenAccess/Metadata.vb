' Stand-in for Telerik Data Access (OpenAccess ORM), which no registry serves: the model of the
' persistent classes, read from an XML resource. Written from its callers; see the README.
Imports System.Reflection

Namespace Metadata

    ''' <summary>Where a context's model comes from.</summary>
    Public MustInherit Class MetadataSource
        ''' <summary>Builds a new container on each call.</summary>
        Public MustOverride Function GetModel() As MetadataContainer
    End Class

    ''' <summary>
    ''' A model read from an XML resource: a domainModel element with the classes' namespace, and
    ''' one persistentClass element a class with its name, its table where that differs from the
    ''' name, and its concurrency strategy where that is not Changed.
    ''' </summary>
    Public Class XmlMetadataSource
        Inherits MetadataSource

        Private ReadOnly _assembly As Assembly
        Private ReadOnly _resourceName As String

        Private Sub New(assembly As Assembly, resourceName As String)
            _assembly = assembly
            _resourceName = resourceName
        End Sub

        ''' <summary>The resource of that name in the assembly that calls this.</summary>
        <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
        Public Shared Function FromAssemblyResource(resourceName As String) As XmlMetadataSource
            Return New XmlMetadataSource(Assembly.GetCallingAssembly(), resourceName)
        End Function

        Public Overrides Function GetModel() As MetadataContainer
            Dim model As XElement
            Using stream = _assembly.GetManifestResourceStream(_resourceName)
                If stream Is Nothing Then Throw New InvalidOperationException("No resource " & _resourceName & " in " & _assembly.GetName().Name)
                model = XElement.Load(stream)
            End Using
            Dim container As New MetadataContainer()
            For Each element In model.Elements("persistentClass")
                Dim name As String = element.@name
                Dim type As Type = _assembly.GetType(model.@namespace & "." & name, True)
                Dim strategy = OptimisticConcurrencyControlStrategy.Changed
                If element.@concurrency IsNot Nothing Then strategy = [Enum].Parse(Of OptimisticConcurrencyControlStrategy)(element.@concurrency)
                container.PersistentTypes.Add(New MetaPersistentType(name, If(element.@table, name), type, strategy))
            Next
            Return container
        End Function
    End Class

    Public Class MetadataContainer
        Public ReadOnly Property PersistentTypes As New List(Of MetaPersistentType)
    End Class

    Public Class MetaPersistentType
        Friend Sub New(name As String, table As String, type As Type, strategy As OptimisticConcurrencyControlStrategy)
            Me.Name = name
            Me.Table = table
            Me.ClrType = type
            OptimisticConcurrencyControlStrategy = strategy
        End Sub

        Friend ReadOnly Property Name As String
        Friend ReadOnly Property Table As String
        Friend ReadOnly Property ClrType As Type
        Public Property OptimisticConcurrencyControlStrategy As OptimisticConcurrencyControlStrategy
    End Class

    Public Enum OptimisticConcurrencyControlStrategy
        None
        Changed
    End Enum

End Namespace
