package com.mireno.demo.validation;

import java.lang.annotation.*;

import jakarta.validation.*;
import jakarta.validation.constraints.Pattern;

@Pattern(regexp = "([\\w.+-]+@[\\w-]+(\\.[\\w-]+)+)?")
@ReportAsSingleViolation
@Constraint(validatedBy = {})
@Target({ElementType.FIELD, ElementType.METHOD})
@Retention(RetentionPolicy.RUNTIME)
public @interface CheckEmail {
	String message() default "メールアドレスの書式で入力してください。";
	Class<?>[] groups() default {};
	Class<? extends Payload>[] payload() default {};
}
