' Replaces Meta.Numerics.Statistics.Sample (Meta.Numerics is not served here): only the members
' the suite calls. The values keep their order of addition.
Namespace Meta.Numerics.Statistics

    Public Class Sample
        Implements ICollection(Of Double)

        Private ReadOnly valeurs As New List(Of Double)

        Public Sub New()
        End Sub

        Public Sub New(values As IEnumerable(Of Double))
            valeurs.AddRange(values)
        End Sub

        Public Sub Add(value As Double) Implements ICollection(Of Double).Add
            valeurs.Add(value)
        End Sub

        Public Function Remove(value As Double) As Boolean Implements ICollection(Of Double).Remove
            Return valeurs.Remove(value)
        End Function

        Public Function Contains(value As Double) As Boolean Implements ICollection(Of Double).Contains
            Return valeurs.Contains(value)
        End Function

        Public Sub Clear() Implements ICollection(Of Double).Clear
            valeurs.Clear()
        End Sub

        Public ReadOnly Property Count As Integer Implements ICollection(Of Double).Count
            Get
                Return valeurs.Count
            End Get
        End Property

        Public ReadOnly Property IsReadOnly As Boolean Implements ICollection(Of Double).IsReadOnly
            Get
                Return False
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Double
            Get
                Return valeurs(index)
            End Get
        End Property

        Public Sub CopyTo(array() As Double, arrayIndex As Integer) Implements ICollection(Of Double).CopyTo
            valeurs.CopyTo(array, arrayIndex)
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of Double) Implements IEnumerable(Of Double).GetEnumerator
            Return valeurs.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return valeurs.GetEnumerator()
        End Function

        Public ReadOnly Property Minimum As Double
            Get
                Return valeurs.Min()
            End Get
        End Property

        Public ReadOnly Property Maximum As Double
            Get
                Return valeurs.Max()
            End Get
        End Property

        ''' <summary>Mean of the sample, as an estimate (its Value).</summary>
        Public ReadOnly Property PopulationMean As UncertainValue
            Get
                ' Only the mean comes back here, whereas Meta.Numerics also gives its standard
                ' error as the uncertainty of the value.
                Return New UncertainValue(valeurs.Average())
            End Get
        End Property

        ''' <summary>Quantile p of the sample (linear interpolation between the sorted values).</summary>
        Public Function InverseLeftProbability(p As Double) As Double
            Return MathNet.Numerics.Statistics.Statistics.QuantileCustom(valeurs, p, MathNet.Numerics.Statistics.QuantileDefinition.R7)
        End Function

    End Class

End Namespace

Namespace Meta.Numerics

    ''' <summary>The estimate PopulationMean returns; the suite reads its Value alone.</summary>
    Public Structure UncertainValue
        ''' <summary>
        ''' This stub keeps the value alone, without the Uncertainty member that Meta.Numerics'
        ''' UncertainValue also has.
        ''' </summary>
        Public ReadOnly Property Value As Double
        Public Sub New(value As Double)
            Me.Value = value
        End Sub
    End Structure

End Namespace
