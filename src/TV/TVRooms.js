// The browser side of TVRooms.aspx: the functions that its server code runs after each postback.

// Shows a message of the page, with its kind (Warning, Info or Error).
function ShowError(kind, message) {
    $('#divErrorMessage').text(kind + ': ' + message).show();
}

// Asks before a room is deleted; Yes posts the hidden btnDelete, whose server click deletes and closes this dialog.
function confirmdelete() {
    $('#divcancel').dialog({
        modal: true,
        title: 'Delete',
        buttons: {
            Yes: function () { $('#btnDelete').click(); },
            No: function () { $(this).dialog('close'); }
        },
        // The UpdatePanel renders a new #divcancel with each postback: drop this one.
        close: function () { $(this).dialog('destroy').remove(); }
    });
}

// Pages the rooms table; the Repeater's table has no header row, so the columns are named here.
function SetDatatable() {
    $('#DivViewRooms table').DataTable({
        columns: [{ title: 'Sl No' }, { title: 'Clinic' }, { title: 'Type' }, { title: 'Display Name' },
            { title: 'Description' }, { title: 'Active' }, { title: '', orderable: false }, { title: '', orderable: false }]
    });
}
