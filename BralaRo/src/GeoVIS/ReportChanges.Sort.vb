' Reorders the report's class statistics and class change lists by building a new Collection and
' swapping it in for the old one. Each sort by value repeatedly scans the remaining items for the
' largest, appends it under the same key and removes it from the source. RC_SortClassList first
' fills the percentage fields from the GlobalStat totals that its weight sort compares. Option
' Compare Text makes the "NC" test case-insensitive.
Option Compare Text

Imports BralaRo.GeoVIS.DichiarazioniGeoVIS
Imports System.Windows.Forms
Namespace GeoVIS
Partial Module ReportChanges


    Public Function RC_SortClassList(ByVal SortByWeights As Boolean) As Boolean
        Dim i As Long, j As Long, k As Long
        Dim xClass As ClassStatistics
        Dim newList As New Collection
        RC_SortClassList = False

        For Each xClass In ClassStatList
            ' The NC class gets -9999 for both percentages, so it is only picked once no class
            ' with real shares remains and ends last in the weight sort.
            If xClass.ClassCode = "NC" Then
                xClass.WeightAreaPerc = -9999
                xClass.WeightPolsPerc = -9999
            Else
                xClass.WeightAreaPerc = xClass.WeightArea / GlobalStat.SummarizedArea
                xClass.WeightPolsPerc = xClass.WeightPols / GlobalStat.SummarizedPols
            End If
        Next
        If SortByWeights = True Then
            k = ClassStatList.Count
            For i = 1 To k
                Dim xClass1 As ClassStatistics

                xClass1 = Nothing
                For Each xClass In ClassStatList
                    If IsNothing(xClass1) Then
                        xClass1 = ClassStatList(xClass.ClassName)
                    Else
                        ' And binds tighter than Or, so a class replaces the current pick when
                        ' either of its percentages exceeds both of the pick's; ties keep the
                        ' earlier item.
                        If xClass.WeightAreaPerc > xClass1.WeightAreaPerc And xClass.WeightAreaPerc > xClass1.WeightPolsPerc Or xClass.WeightPolsPerc > xClass1.WeightAreaPerc And xClass.WeightPolsPerc > xClass1.WeightPolsPerc Then
                            xClass1 = ClassStatList(xClass.ClassName)
                        End If
                    End If
                Next
                newList.Add(xClass1, xClass1.ClassName)
                ClassStatList.Remove(xClass1.ClassName)
            Next
        Else
            ' A class whose ClassCounter is outside 1 to Count, or repeats an earlier class's
            ' counter, is left out of the new list.
            For i = 1 To ClassStatList.Count
                For j = 1 To ClassStatList.Count
                    xClass = ClassStatList.Item(j)
                    If xClass.ClassCounter = i Then
                        newList.Add(xClass, xClass.ClassName)
                        Exit For
                    End If
                Next
            Next i
        End If

        ClassStatList.Clear()
        ClassStatList = newList
        RC_SortClassList = True
    End Function


    Public Function RC_SortChanges(ByRef CurList As Collection) As Boolean
        Dim i As Long, j As Long, k As Long
        Dim xClass As ClassVariations
        Dim newList As New Collection
        RC_SortChanges = False

        k = CurList.Count
        ' An empty list returns False and leaves CurList untouched; otherwise the ByRef argument
        ' is repointed to the new list, largest ChangedArea first.
        If k >= 1 Then
            For i = 1 To k
                Dim xClass1 As ClassVariations
                xClass1 = Nothing
                For Each xClass In CurList
                    If IsNothing(xClass1) Then
                        xClass1 = CurList(xClass.ClassCode)
                    Else
                        If xClass.ChangedArea > xClass1.ChangedArea Then
                            xClass1 = CurList(xClass.ClassCode)
                        End If
                    End If
                Next
                newList.Add(xClass1, xClass1.ClassCode)
                CurList.Remove(xClass1.ClassCode)
            Next
            CurList.Clear()
            CurList = newList
            RC_SortChanges = True
        End If
    End Function

End Module
End Namespace
