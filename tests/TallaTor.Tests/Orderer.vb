Imports Xunit.Abstractions
<Assembly: TestCollectionOrderer("TallaTor.Tests.ProcessesFirst", "TallaTor.Tests")>

''' <summary>
''' Runs the copies of the program before this process takes the clipboard in the server tests:
''' Mono's clipboard waits for the owner's answer, and this process stops answering once its
''' window has closed.
''' </summary>
Public Class ProcessesFirst
    Implements ITestCollectionOrderer

    Public Function OrderTestCollections(ByVal testCollections As IEnumerable(Of ITestCollection)) As IEnumerable(Of ITestCollection) Implements ITestCollectionOrderer.OrderTestCollections
        Return testCollections.OrderBy(Function(collection) If(collection.DisplayName.Contains("processes"), 0, 1))
    End Function
End Class
