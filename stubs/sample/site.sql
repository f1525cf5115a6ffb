-- Sample rows of the site database (J_ERP_SITE): the login form's default user.
INSERT INTO A_USER_INFO VALUES ('1234', '123123', '');
