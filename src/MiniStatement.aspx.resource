");
            var rbs = gv.getElementsByTagName("input");
            for (var i = 0; i < rbs.length; i++) {
                if (rbs[i].type == "radio" && rbs[i] != rb) {
                    rbs[i].checked = false;
                }
            }
        }
    </script>

    <div class="account-box">
        <fieldset>
            <legend>Account Details :</legend>
            <div>
                <div class="grid">
                                                                                                                                                                                                                       