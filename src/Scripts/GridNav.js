// The bill page's own script: its messages, and the paging of the bill rows.
function ShowError(type, message) {
    alert(type + ': ' + message);
}

// Shows the bill rows ten at a time, with page-number links below them when there are more than ten.
function setPageNation() {
    var rows = $('tr.ClassReqRow'), size = 10, pages = Math.ceil(rows.length / size);
    $('#dvPageNation').remove();
    if (pages <= 1) {
        return;
    }
    var nav = $('<div id="dvPageNation"></div>');
    for (var i = 0; i < pages; i++) {
        $('<a href="#"></a>').text(i + 1).data('page', i).css('margin', '0 4px').appendTo(nav);
    }
    nav.on('click', 'a', function (e) {
        e.preventDefault();
        showPage($(this).data('page'));
    });
    rows.closest('table').after(nav);
    showPage(0);

    function showPage(page) {
        rows.hide().slice(page * size, (page + 1) * size).show();
    }
}
