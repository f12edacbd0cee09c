/*
 * Holds the grid's user-visible menu and filter strings as public, mutable fields. The constructor
 * fills every field with English text. SetRussian overwrites every one of them with Russian text,
 * so one call after construction switches the whole set at once. Because the fields are plain
 * strings, callers can also replace single entries after either step, and the latest assignment
 * wins.
 */
namespace ValtaFen.Controls {
    public class Globalization {
    
        /// <summary>
        /// Context-menu labels. The Menu_Summary_* names match the members of SummaryType, and the
        /// ShowGroupTotals_* names match the members of ShowGroupTotalType.
        /// </summary>
        public string Menu_AddFilter;
        public string Menu_CancelFilter;
        public string Menu_Grouping;
        public string Menu_CancelGrouping;
        public string Menu_Sort;
        public string Menu_SortASC;
        public string Menu_SortDESC;
        public string Menu_Summary;
        public string Menu_Summary_None;
        public string Menu_Summary_Max;
        public string Menu_Summary_Min;
        public string Menu_Summary_Sum;
        public string Menu_Summary_Count;
        public string Menu_Summary_Avg;
        public string Menu_Summary_ShowGroupTotals;
        public string Menu_Summary_ShowGroupTotals_None;
        public string Menu_Summary_ShowGroupTotals_Under;
        public string Menu_Summary_ShowGroupTotals_Above;
        public string Menu_CollapseAll;
        public string Menu_ExpandAll;

        /// <summary>
        /// Filter labels: six preset date ranges, the two checkbox states, and the two ends of an
        /// interval.
        /// </summary>
        public string Filter_DateTime_Today;
        public string Filter_DateTime_Yesterday;
        public string Filter_DateTime_ThisWeek;
        public string Filter_DateTime_LastWeek;
        public string Filter_DateTime_ThisMonth;
        public string Filter_DateTime_LastMonth;
        public string Filter_CheckBox_On;
        public string Filter_CheckBox_Off;
        public string Filter_Interval_From;
        public string Filter_Interval_To;

        /// <summary>
        /// Assigns all thirty fields, so none is null after construction unless a caller later
        /// assigns null.
        /// </summary>
        public Globalization() {

            Menu_AddFilter = "Filter";
            Menu_CancelFilter = "Cancel Filter";
            Menu_Grouping = "Group";
            Menu_CancelGrouping = "Cancel Grouping";
            Menu_Sort = "Sort";
            Menu_SortASC = "Ascending";
            Menu_SortDESC = "Descending";
            Menu_Summary = "Summary";
            Menu_Summary_None = "None";
            Menu_Summary_Max = "Max";
            Menu_Summary_Min = "Min";
            Menu_Summary_Sum = "Sum";
            Menu_Summary_Count = "Count";
            Menu_Summary_Avg = "Avg";
            Menu_Summary_ShowGroupTotals = "Show Group Totals";
            Menu_Summary_ShowGroupTotals_None = "None";
            // Above is assigned before Under here, while the fields are declared in the opposite
            // order. Only the assignment matters, so the order has no effect.
            Menu_Summary_ShowGroupTotals_Above = "Above";
            Menu_Summary_ShowGroupTotals_Under = "Under";
            Menu_CollapseAll = "Collapse All";
            Menu_ExpandAll = "Expand All";

            Filter_DateTime_Today = "Today";
            Filter_DateTime_Yesterday = "Yesterday";
            Filter_DateTime_ThisWeek = "This Week";
            Filter_DateTime_LastWeek = "Last Week";
            Filter_DateTime_ThisMonth = "This Month";
            Filter_DateTime_LastMonth = "Last Month";
            Filter_CheckBox_On = "On";
            Filter_CheckBox_Off = "Off";
            Filter_Interval_From = "From";
            Filter_Interval_To = "To";
        }

        /// <summary>
        /// Replaces all thirty fields in place, so any English text a caller assigned earlier is
        /// lost. No method of this class restores English. Going back needs a new Globalization
        /// instance or per-field assignment.
        /// </summary>
        public void SetRussian() {
            Menu_AddFilter = "Фильтр";
            Menu_CancelFilter = "Отменить Фильтр";
            Menu_Grouping = "Группировать";
            Menu_CancelGrouping = "Отменить группировку";
            Menu_Sort = "Сортировка";
            Menu_SortASC = "По возрастанию";
            Menu_SortDESC = "По убыванию";
            Menu_Summary = "Суммирование";
            Menu_Summary_None = "Нет";
            Menu_Summary_Max = "Максимум";
            Menu_Summary_Min = "Минимум";
            Menu_Summary_Sum = "Сумма";
            Menu_Summary_Count = "Количество";
            Menu_Summary_Avg = "Среднее";
            Menu_Summary_ShowGroupTotals = "Показывать подитоги по группам";
            Menu_Summary_ShowGroupTotals_None = "Нет";
            Menu_Summary_ShowGroupTotals_Above = "Над группой";
            Menu_Summary_ShowGroupTotals_Under = "Под группой";
            Menu_CollapseAll = "Свернуть все";
            Menu_ExpandAll = "Развернуть все";

            Filter_DateTime_Today = "Сегодня";
            Filter_DateTime_Yesterday = "Вчера";
            Filter_DateTime_ThisWeek = "Эта неделя";
            Filter_DateTime_LastWeek = "Прошлая неделя";
            Filter_DateTime_ThisMonth = "Этот месяц";
            Filter_DateTime_LastMonth = "Прошлый месяц";
            Filter_CheckBox_On = "Да";
            Filter_CheckBox_Off = "Нет";
            // These interval words are lowercase, unlike the capitalised English From and To, so
            // any surrounding layout should not expect matching case.
            Filter_Interval_From = "с";
            Filter_Interval_To = "по";
        }
    }
}
