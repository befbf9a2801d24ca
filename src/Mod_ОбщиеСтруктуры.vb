''' <summary>
''' Holds display names as shared string properties, grouped into two structures: one for game modes
''' and one for kinds of battle. Neither structure has instance members, so values are read through
''' the type name, as in СписокРежимов.Натиск, and an instance of either structure carries no data.
''' Each entry is an auto-implemented Shared Property with an initializer rather than a Const, so
''' any code can reassign it at run time and every later read sees the new text. Several texts
''' appear in both structures, so an equal string alone does not show which list it came from.
''' </summary>
Module Mod_ОбщиеСтруктуры

    ''' <summary>
    ''' Mode names, with event modes grouped under the comments below. Among the properties named
    ''' with an underscore and a year, only ТанковыйФутбол_2018 carries its year into the text. For
    ''' example, Лабиринт_2014 holds just "Лабиринт".
    ''' </summary>
    Public Structure СписокРежимов
        Public Shared Property БитваБлогеров2020 As String = "Битва блогеров 2020"
        Public Shared Property БитваБлогеров2021 As String = "Битва блогеров 2021"
        Public Shared Property БитваБлогеров2025 As String = "Битва блогеров 2025"
        Public Shared Property БитваЗаУкрепрайон As String = "Битва за укрепрайон"
        Public Shared Property БоевоеОбучение As String = "Боевое обучение"
        Public Shared Property Вылазка As String = "Вылазка"
        Public Shared Property ВысадкаВПровинцию As String = "Высадка в провинцию"
        ''' <summary>
        ''' The value is the short form "ГК" rather than a spelled-out phrase, so text written out
        ''' in full differs from it.
        ''' </summary>
        Public Shared Property ГлобальнаяКарта As String = "ГК"
        Public Shared Property ГенеральноеСражение As String = "Генеральное сражение"
        Public Shared Property ИсторическийБой As String = "Исторический бой"
        ''' <summary>
        ''' Holds the same text as СписокВидовБоя.Командный, so the two lists cannot be told apart
        ''' by this string.
        ''' </summary>
        Public Shared Property КомандныйБой As String = "Командный бой"
        Public Shared Property КоролевскаяБитва As String = "Королевская битва"
        Public Shared Property Ладдер As String = "Ладдер"
        ''' <summary>
        ''' Holds the same text as СписокВидовБоя.ЛинияФронта. УчебныйПолигон and Натиск are
        ''' likewise repeated in both structures.
        ''' </summary>
        Public Shared Property ЛинияФронта As String = "Линия фронта"
        Public Shared Property Наступление As String = "Наступление"
        Public Shared Property РанговыйБой As String = "Ранговый бой"
        Public Shared Property РотныйБой As String = "Ротный бой"
        Public Shared Property СлучайныйБой As String = "Случайный бой"
        Public Shared Property Схватка As String = "Схватка"
        Public Shared Property СтальнойОхотник As String = "Стальной охотник"
        Public Shared Property ТренировочныйБой As String = "Тренировочный бой"
        Public Shared Property Турнир As String = "Турнир"
        Public Shared Property УчебныйБой As String = "Учебный бой"
        Public Shared Property УчебныйПолигон As String = "Учебный полигон"
        ' Исторические режимы:
        Public Shared Property Лабиринт_2014 As String = "Лабиринт"
        Public Shared Property ФутбольныеБаталии_2014 As String = "Футбольные баталии World of Tanks"
        Public Shared Property ТанковыеГонки_2014 As String = "Танковые гонки"
        Public Shared Property ЗимняяБитва_2015 As String = "Зимняя битва"
        Public Shared Property БойДоПоследнего As String = "Бой до последнего"
        Public Shared Property ТемнаяСторонаЛуны_2016 As String = "Тёмная сторона Луны"
        ''' <summary>
        ''' Holds the same text as СписокВидовБоя.ФутбольныйМатч, even though this property is filed
        ''' with the year-tagged event modes.
        ''' </summary>
        Public Shared Property ФутбольныйМатч_2016 As String = "Футбольный матч"
        Public Shared Property Конвой_2016 As String = "Конвой"
        Public Shared Property ВечнаяБитва_2017 As String = "Вечная битва"
        Public Shared Property Вторжение_2017 As String = "Вторжение"
        Public Shared Property ТанковыйФутбол_2018 As String = "Танковый футбол 2018"
        Public Shared Property ТёмныйФронт_2018 As String = "Тёмный фронт"
        Public Shared Property ПоследнийРубеж_2019 As String = "Последний рубеж"
        Public Shared Property БольшиеГонки_2019 As String = "Большие гонки"
        ''' <summary>
        ''' The text begins with the same word as the Турнир property's text, so a test for "Турнир"
        ''' with StartsWith or Contains is also true for this entry.
        ''' </summary>
        Public Shared Property БольшиеГонки_2019_Турнир As String = "Турнир Большие гонки"
        ' Текущий исторический режим:
        Public Shared Property КрадущийсяТигр_2020 As String = "Крадущийся тигр"
        ' Будущий исторический режим:
        Public Shared Property Мирный13_2020 As String = "Мирный-13"
        ' Новые стандартные режимы:
        Public Shared Property РазведкаБоем As String = "Разведка боем"
        Public Shared Property Топография As String = "Топография"
        Public Shared Property ИскусствоСтратегии As String = "Искусство стратегии"
        Public Shared Property Натиск As String = "Натиск"
        '' Устаревшие новые стандартные режимы:
        Public Shared Property ТыквенныйПереполох As String = "Тыквенный переполох"
        Public Shared Property Аркада As String = "Аркада"
        Public Shared Property Разминка As String = "Разминка"
        ''' <summary>
        ''' This is the one entry whose text is in Latin letters instead of Cyrillic.
        ''' </summary>
        Public Shared Property Onslaught7v7 As String = "Onslaught 7v7"
        Public Shared Property ЛегендыНатиска As String = "Легенды Натиска"
        '' Для не осн. ТБ:
        Public Shared Property Сценарии As String = "Сценарии"
        Public Shared Property Истории As String = "Истории"
        Public Shared Property Полигон As String = "Полигон"
        Public Shared Property ЦарствоТеней As String = "Царство теней"
    End Structure


    ''' <summary>
    ''' Names of battle kinds, kept apart from the mode list above but partly overlapping it.
    ''' </summary>
    Public Structure СписокВидовБоя
        Public Shared Property СБелымТигром As String = "Бой с Белым Тигром"
        Public Shared Property СБотами As String = "Бой с ботами"
        Public Shared Property СЛевиафаном As String = "Бой с Левиафаном"
        Public Shared Property Встречный As String = "Встречный бой"
        Public Shared Property Командный As String = "Командный бой"
        Public Shared Property ЛинияФронта As String = "Линия фронта"
        Public Shared Property Превосходство As String = "Превосходство"
        ''' <summary>
        ''' Holds the same word as Превосходство, wrapped in «» quotes, so text in either spelling
        ''' has its own constant. СтальнаяОхота2 pairs with СтальнаяОхота in the same way.
        ''' </summary>
        Public Shared Property Превосходство2 As String = "«Превосходство»"
        Public Shared Property Противостояние As String = "Противостояние"
        Public Shared Property СтальнаяОхота As String = "Стальная охота"
        Public Shared Property СтальнаяОхота2 As String = "«Стальная охота»"
        Public Shared Property Стандартный As String = "Стандартный бой"
        Public Shared Property УчебныйПолигон As String = "Учебный полигон"
        Public Shared Property Штурм As String = "Штурм"
        Public Shared Property ФутбольныйМатч As String = "Футбольный матч"
        Public Shared Property Натиск As String = "Натиск"
        ''' <summary>
        ''' The text starts with the text of Натиск, so a StartsWith or Contains test for Натиск
        ''' also holds for this value.
        ''' </summary>
        Public Shared Property НатискЛайт As String = "Натиск Лайт"
    End Structure


End Module
