// The grid's Edit link: takes the row's employee and day shifts into the shift flyout (ipEditId and DropDownList1..31).
function editShift(link, id) {
    document.querySelector("input[id$='ipEditId']").value = id;
    var cells = link.parentNode.parentNode.cells;
    for (var d = 1; d <= 31 && d + 2 < cells.length; d++)
        document.querySelector("select[id$='DropDownList" + d + "']").value = cells[d + 2].textContent || "-";
    return false;
}
