// Stand-in for the larger site's date-picker script (NewCal), which is not part of this project.
// The page calls NewCal(id, format) when the date box takes the focus; this opens jQuery UI's
// datepicker (Debian's libjs-jquery-ui) on that input. The page's one format, 'ddmmyyyy', is
// written as dd/MM/yyyy, the format that the code-behind parses.
function NewCal(id, format) {
    $('#' + id).datepicker({ dateFormat: 'dd/mm/yy' }).datepicker('show');
}
