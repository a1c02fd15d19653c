Public Module Consts
    'Seting Constants
    Public Const WeekTotalLecture = 35 ' 週最大授業数


    Public Const CreatedTableNumber As Integer = 1 ' 現在時間割表作成中取り扱ってる表は、可視の表の個数 

    'Setting variables
    Public intWorkDay As Integer = 5 ' 一週間に授業がある日数
    Public intDayLectureNum As Integer = 8 ' 一日の授業数

    '日の区切り Seting points that seperate among moring,noon and night
    Public intMorningLec As Integer = 5
    Public intNoonLec As Integer = 2
    Public intNightLec As Integer = 1
End Module
